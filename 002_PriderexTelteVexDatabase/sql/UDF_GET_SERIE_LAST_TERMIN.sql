-- UDF_GET_SERIE_LAST_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog reads the
-- begin of the last appointment of series @id, deleted ones included when @deleted.
drop function if exists UDF_GET_SERIE_LAST_TERMIN;
create function UDF_GET_SERIE_LAST_TERMIN(p_id int, p_deleted boolean) returns timestamp
language sql stable as $$
    select max(t.TER_BEGINN)::timestamp from ST_TERMIN t
    where t.TER_SER_ID = p_id and (coalesce(p_deleted, false) or coalesce(t.TER_DELETED, 0) <> 1)
$$;
