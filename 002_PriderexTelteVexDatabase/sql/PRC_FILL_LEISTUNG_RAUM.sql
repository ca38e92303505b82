-- PRC_FILL_LEISTUNG_RAUM (PostgreSQL, for the SQL Server stand-in): 020 LeistungPrioDialog lists the
-- rooms of the service @lei_id in priority order.
drop function if exists PRC_FILL_LEISTUNG_RAUM;
create function PRC_FILL_LEISTUNG_RAUM(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    lei_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_LEISTUNG_RAUM x where x.LRA_LEI_ID = lei_id order by x.LRA_PRIO, x.LRA_ID;
    return next c;
end $$;
