-- PRC_INIT_GERAET_TAG (PostgreSQL, for the SQL Server stand-in): 021 TerminRepository (through
-- DataContext.prcInitGeraetTag) rebuilds the free slots of the device @ger_id on @datum in
-- ST_TERMIN_INIT after an appointment changed (HLP_INIT_TAG); with @delete false a day already there
-- is kept.
drop function if exists PRC_INIT_GERAET_TAG;
create function PRC_INIT_GERAET_TAG(
    ger_id int default null,
    datum timestamp default null,
    "delete" boolean default true) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    return HLP_INIT_TAG(null, null, ger_id, datum, "delete");
end $$;
