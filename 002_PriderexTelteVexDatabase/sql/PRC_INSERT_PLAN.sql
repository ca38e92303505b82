-- PRC_INSERT_PLAN (PostgreSQL, for the SQL Server stand-in): writes one ST_PLAN row. Callers: the plan
-- grids of 020 MitarbeiterDialog, RaumDialog, GeraetDialog and EinstellungenDialog (practice plan, no
-- resource) with @typ 1 (weekly plan valid from @timestamp), PlanDialog with @typ 2 (one day), and
-- PlanSchichtwechselDialog with @typ -1 (shift change); MainModule writes the first practice plan.
-- @wert is the plan status (e.g. 101 GEOEFFNET, 201 ARBEITSZEIT) and @status its name.
drop function if exists PRC_INSERT_PLAN;
create function PRC_INSERT_PLAN(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    typ int default null,
    wochentag int default null,
    beginn timestamp default null,
    ende timestamp default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null,
    pat_id int default null,
    wert int default null,
    status varchar default null,
    guid uuid default null,
    "timestamp" timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_PLAN (PLA_GUID, PLA_STATUS, PLA_TYP, PLA_WOCHENTAG, PLA_BEGINN, PLA_ENDE, PLA_WERT,
        PLA_MIT_ID, PLA_MIT_KURZ, PLA_RAU_ID, PLA_RAU_KURZ, PLA_GER_ID, PLA_GER_KURZ, PLA_ANM_ID, PLA_TIMESTAMP)
    values (coalesce(guid, gen_random_uuid()), status, typ, wochentag, beginn, ende, wert,
        mit_id, (select m.MIT_KURZ from ST_MITARBEITER m where m.MIT_ID = mit_id),
        rau_id, (select r.RAU_KURZ from ST_RAUM r where r.RAU_ID = rau_id),
        ger_id, (select g.GER_KURZ from ST_GERAET g where g.GER_ID = ger_id),
        HLP_ANMELDUNG(ben_kurz, anm_zeit), coalesce("timestamp", localtimestamp))
    returning PLA_ID into v_id;
    return -v_id;
end $$;
