-- PRC_FILL_REPORT (PostgreSQL, for the SQL Server stand-in): the print layouts for 020 ReportGrid,
-- ReportPicker and EinstellungenDialog: those whose REP_BEREICH names @bereich (all when @bereich is
-- empty); inactive ones (status I) only with @inactive, deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_REPORT;
create function PRC_FILL_REPORT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    bereich varchar default null,
    deleted boolean default false,
    inactive boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_REPORT r
               where (coalesce(bereich, '') = '' or r.REP_BEREICH = bereich
                      or ('/' || coalesce(r.REP_BEREICH, '') || '/') like ('%/' || bereich || '/%'))
                 and (coalesce(r.REP_STATUS, 'A') not in ('D', 'I') or (coalesce(deleted, false) and r.REP_STATUS = 'D')
                      or (coalesce(inactive, false) and r.REP_STATUS = 'I'))
               order by r.REP_NAME, r.REP_DATUM desc, r.REP_ID desc;
    return next c;
end $$;
