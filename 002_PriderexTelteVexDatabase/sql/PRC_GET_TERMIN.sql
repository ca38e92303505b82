-- PRC_GET_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm (info of a cell)
-- and PatientTask read the appointment @id with all its columns.
drop function if exists PRC_GET_TERMIN;
create function PRC_GET_TERMIN(anm_id int default null, id int default null) returns setof ST_TERMIN
language sql stable as $$
    select * from ST_TERMIN t where t.TER_ID = id
$$;
