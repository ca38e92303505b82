-- UDF_GET_SERIE_TERMINE_ANZAHL_BIS (PostgreSQL, for the SQL Server stand-in): 002
-- DbSerie.GetPastAppointmentCount: the number of appointments of series @id (not deleted) that
-- begin before @datum.
drop function if exists UDF_GET_SERIE_TERMINE_ANZAHL_BIS;
create function UDF_GET_SERIE_TERMINE_ANZAHL_BIS(p_id int, p_datum timestamp) returns int
language sql stable as $$
    select count(*)::int from ST_TERMIN t
    where t.TER_SER_ID = p_id and coalesce(t.TER_DELETED, 0) <> 1 and t.TER_BEGINN < p_datum
$$;
