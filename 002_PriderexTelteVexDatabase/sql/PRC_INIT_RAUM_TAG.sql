-- PRC_INIT_RAUM_TAG (PostgreSQL, for the SQL Server stand-in): 021 TerminRepository (through
-- DataContext.prcInitRaumTag) rebuilds the free slots of the room @rau_id on @datum in
-- ST_TERMIN_INIT after an appointment changed (HLP_INIT_TAG); with @delete false a day already there
-- is kept.
drop function if exists PRC_INIT_RAUM_TAG;
create function PRC_INIT_RAUM_TAG(
    rau_id int default null,
    datum timestamp default null,
    "delete" boolean default true) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    return HLP_INIT_TAG(null, rau_id, null, datum, "delete");
end $$;
