-- PRC_FILL_PLAN_RESSOURCE (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm, PlanDialog,
-- MitarbeiterDialog, RaumDialog, GeraetDialog load the plan entries (ST_PLAN, key PLA_ID) of the
-- given staff, room or device (of the practice when none is given). For each day of @beginn..@ende
-- (dates, both included) as HLP_INIT_TAG reads it: the day plan (type 2) of that day if there is
-- one, else the rows of the weekly plan (type 1) valid on that day for its weekday; the calendar
-- and PlanDialog match them by PLA_WOCHENTAG and time of day. Without @beginn the latest weekly plan
-- (the resource dialogs edit it).
drop function if exists PRC_FILL_PLAN_RESSOURCE;
create function PRC_FILL_PLAN_RESSOURCE(
    ben_kurz varchar default null, anm_zeit varchar default null, beginn timestamp default null,
    ende timestamp default null, mit_id int default null, rau_id int default null, ger_id int default null)
returns setof ST_PLAN
language sql stable as $$
    with r as (select * from ST_PLAN p
               where p.PLA_MIT_ID is not distinct from nullif(mit_id, 0) and p.PLA_RAU_ID is not distinct from nullif(rau_id, 0)
                 and p.PLA_GER_ID is not distinct from nullif(ger_id, 0)),
    tag as (select d as tag from generate_series(date_trunc('day', beginn), date_trunc('day', coalesce(ende, beginn)), interval '1 day') d)
    select r.* from r
    where beginn is null and r.PLA_TYP = 1 and r.PLA_TIMESTAMP = (select max(x.PLA_TIMESTAMP) from r x where x.PLA_TYP = 1)
    union all
    select r.* from tag t join r
      on (r.PLA_TYP = 2 and date_trunc('day', r.PLA_BEGINN) = t.tag)
      or (r.PLA_TYP = 1 and r.PLA_WOCHENTAG = extract(isodow from t.tag)
          and not exists (select 1 from r x where x.PLA_TYP = 2 and date_trunc('day', x.PLA_BEGINN) = t.tag)
          and r.PLA_TIMESTAMP = (select max(x.PLA_TIMESTAMP) from r x where x.PLA_TYP = 1 and x.PLA_TIMESTAMP < t.tag + interval '1 day'))
    order by PLA_BEGINN, PLA_ID
$$;
