-- UDF_GET_SERIE_NTERMIN (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog reads the
-- begin of the @anzahl-th appointment (in time order, not deleted) of series @id.
drop function if exists UDF_GET_SERIE_NTERMIN;
create function UDF_GET_SERIE_NTERMIN(p_id int, p_anzahl int) returns timestamp
language sql stable as $$
    select t.TER_BEGINN::timestamp from ST_TERMIN t
    where t.TER_SER_ID = p_id and coalesce(t.TER_DELETED, 0) <> 1
    order by t.TER_BEGINN, t.TER_ID offset greatest(coalesce(p_anzahl, 1) - 1, 0) limit 1
$$;
