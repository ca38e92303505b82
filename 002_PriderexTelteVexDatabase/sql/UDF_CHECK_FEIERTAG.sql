-- UDF_CHECK_FEIERTAG (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm asks whether
-- @datum is a holiday (an appointment of type 7 that day): 1 or 0. Staff, room and device are
-- passed along (null when none) and do not change the answer.
drop function if exists UDF_CHECK_FEIERTAG;
create function UDF_CHECK_FEIERTAG(p_datum timestamp, p_mit_id int, p_rau_id int, p_ger_id int) returns int
language sql stable as $$
    select case when exists (select 1 from ST_TERMIN t where t.TER_TYP = 7 and coalesce(t.TER_DELETED, 0) <> 1
                             and t.TER_BEGINN::date = p_datum::date) then 1 else 0 end
$$;
