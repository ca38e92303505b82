-- PRC_FILL_SERIE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog lists the
-- services of series @ser_id (one per series of its SER_GUID): LEI_ID, SER_LGR_ID, SER_DAUER, SER_BEGINN
-- and the service's LEI_ columns (LEI_BER_ID, LEI_RGR_ID, LEI_GGR_ID tell which resources it needs).
drop function if exists PRC_FILL_SERIE_LEISTUNG;
create function PRC_FILL_SERIE_LEISTUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, ser_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select l.*, s.SER_ID, s.SER_LGR_ID, s.SER_DAUER, s.SER_SORT, s.SER_BEGINN
               from ST_SERIE s join ST_LEISTUNG l on l.LEI_ID = s.SER_LEI_ID
               where s.SER_GUID = (select x.SER_GUID from ST_SERIE x where x.SER_ID = ser_id)
               order by s.SER_SORT, s.SER_ID;
    return next c;
end $$;
