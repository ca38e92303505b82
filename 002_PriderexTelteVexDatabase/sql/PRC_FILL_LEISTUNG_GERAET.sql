-- PRC_FILL_LEISTUNG_GERAET (PostgreSQL, for the SQL Server stand-in): 020 LeistungPrioDialog lists the
-- devices of the service @lei_id in priority order.
drop function if exists PRC_FILL_LEISTUNG_GERAET;
create function PRC_FILL_LEISTUNG_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    lei_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_LEISTUNG_GERAET x where x.LGE_LEI_ID = lei_id order by x.LGE_PRIO, x.LGE_ID;
    return next c;
end $$;
