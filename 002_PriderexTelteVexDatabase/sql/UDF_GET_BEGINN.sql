-- UDF_GET_BEGINN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm takes the first day
-- the calendar shows from the server's clock: the day of @beginn (midnight).
drop function if exists UDF_GET_BEGINN;
create function UDF_GET_BEGINN(p_beginn timestamp) returns timestamp
language sql immutable as $$
    select date_trunc('day', p_beginn)
$$;
