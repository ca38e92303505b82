-- PRC_GET_REPORT (PostgreSQL, for the SQL Server stand-in): 020 MainModule.LoadReports and the
-- report dialogs. Returns the active ST_REPORT row named @name (newest first); no row means the
-- caller loads the layout file and inserts it.
drop function if exists PRC_GET_REPORT;
create function PRC_GET_REPORT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    name varchar default null) returns setof refcursor
language plpgsql as $$
declare
    c refcursor;
begin
    open c for select * from ST_REPORT r
               where r.REP_NAME = name and r.REP_STATUS = 'A'
               order by r.REP_DATUM desc, r.REP_ID desc;
    return next c;
end $$;
