-- UDF_DATE_KEY (PostgreSQL, for the SQL Server stand-in): the day key yyyymmdd of a date, as kept in
-- ST_TERMIN_INIT.TER_KEY (020 MainModule clears keys below Today.ToString("yyyyMMdd")).
drop function if exists UDF_DATE_KEY;
create function UDF_DATE_KEY(p_datum timestamp) returns int
language sql immutable as $$
    select to_char(p_datum, 'YYYYMMDD')::int
$$;
