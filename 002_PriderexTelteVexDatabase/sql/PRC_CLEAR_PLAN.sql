-- PRC_CLEAR_PLAN (PostgreSQL, for the SQL Server stand-in): removes the plan rows of type @typ that
-- PRC_INSERT_PLAN then writes again, for the resource given (@mit_id, @rau_id or @ger_id; none of them
-- is the practice plan): with @timestamp the weekly plan valid from then on, with @beginn/@ende the
-- day plans of those days (020 PlanDialog).
drop function if exists PRC_CLEAR_PLAN;
create function PRC_CLEAR_PLAN(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    typ int default null,
    beginn timestamp default null,
    ende timestamp default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null,
    pat_id int default null,
    "timestamp" timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_PLAN p
    where p.PLA_TYP = typ
      and p.PLA_MIT_ID is not distinct from mit_id
      and p.PLA_RAU_ID is not distinct from rau_id
      and p.PLA_GER_ID is not distinct from ger_id
      and ("timestamp" is null or p.PLA_TIMESTAMP >= "timestamp")
      and (beginn is null or p.PLA_BEGINN >= date_trunc('day', beginn))
      and (ende is null or p.PLA_BEGINN < date_trunc('day', ende) + interval '1 day');
    return 0;
end $$;
