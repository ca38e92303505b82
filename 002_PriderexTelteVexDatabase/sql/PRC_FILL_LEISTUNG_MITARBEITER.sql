-- PRC_FILL_LEISTUNG_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 LeistungPrioDialog lists the
-- employees of the service @lei_id in priority order.
drop function if exists PRC_FILL_LEISTUNG_MITARBEITER;
create function PRC_FILL_LEISTUNG_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    lei_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_LEISTUNG_MITARBEITER x where x.LMI_LEI_ID = lei_id order by x.LMI_PRIO, x.LMI_ID;
    return next c;
end $$;
