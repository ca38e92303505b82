-- PRC_CLEAR_PLAN_TYP (PostgreSQL, for the SQL Server stand-in): 020 PlanSchichtwechselDialog removes
-- the plan rows of type @typ (-1, shift changes) of the resource @mit_id, @rau_id or @ger_id before it
-- writes them again.
drop function if exists PRC_CLEAR_PLAN_TYP;
create function PRC_CLEAR_PLAN_TYP(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    typ int default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_PLAN p
    where p.PLA_TYP = typ
      and p.PLA_MIT_ID is not distinct from mit_id
      and p.PLA_RAU_ID is not distinct from rau_id
      and p.PLA_GER_ID is not distinct from ger_id;
    return 0;
end $$;
