-- PRC_DELETE_KONFLIKT (PostgreSQL, for the SQL Server stand-in): 002 DbTermin removes an
-- appointment @id that was just booked and then refused over a conflict, with its group
-- entries and recorded conflicts.
drop function if exists PRC_DELETE_KONFLIKT;
create function PRC_DELETE_KONFLIKT(anm_id int default null, id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_TERMIN_KONFLIKT k where k.TER_ID = id;
    delete from ST_TERMIN_GRUPPE g where g.TER_ID = id;
    delete from ST_TERMIN t where t.TER_ID = id;
    retvalue := 0;
end $$;
