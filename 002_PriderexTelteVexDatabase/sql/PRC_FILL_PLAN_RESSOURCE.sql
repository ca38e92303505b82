-- PRC_FILL_PLAN_RESSOURCE (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm, PlanDialog,
-- MitarbeiterDialog, RaumDialog, GeraetDialog load the plan entries (ST_PLAN, key PLA_ID) of the
-- given staff, room or device that touch @beginn..@ende.
drop function if exists PRC_FILL_PLAN_RESSOURCE;
create function PRC_FILL_PLAN_RESSOURCE(
    ben_kurz varchar default null, anm_zeit varchar default null, beginn timestamp default null,
    ende timestamp default null, mit_id int default null, rau_id int default null, ger_id int default null)
returns setof ST_PLAN
language sql stable as $$
    select * from ST_PLAN p
    where ((nullif(mit_id, 0) is not null and p.PLA_MIT_ID = mit_id)
        or (nullif(rau_id, 0) is not null and p.PLA_RAU_ID = rau_id)
        or (nullif(ger_id, 0) is not null and p.PLA_GER_ID = ger_id))
      and (ende is null or p.PLA_BEGINN is null or p.PLA_BEGINN < ende)
      and (beginn is null or p.PLA_ENDE is null or p.PLA_ENDE > beginn)
    order by p.PLA_BEGINN, p.PLA_ID
$$;
