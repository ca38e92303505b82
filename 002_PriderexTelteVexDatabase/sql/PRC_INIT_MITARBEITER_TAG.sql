-- PRC_INIT_MITARBEITER_TAG (PostgreSQL, for the SQL Server stand-in): 021 TerminRepository (through
-- DataContext.prcInitMitarbeiterTag) rebuilds the free slots of the employee @mit_id on @datum in
-- ST_TERMIN_INIT after an appointment changed (HLP_INIT_TAG); with @delete false a day already there
-- is kept.
drop function if exists PRC_INIT_MITARBEITER_TAG;
create function PRC_INIT_MITARBEITER_TAG(
    mit_id int default null,
    datum timestamp default null,
    "delete" boolean default true) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    return HLP_INIT_TAG(mit_id, null, null, datum, "delete");
end $$;
