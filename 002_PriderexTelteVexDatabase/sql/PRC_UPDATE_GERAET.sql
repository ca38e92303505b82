-- PRC_UPDATE_GERAET (PostgreSQL, for the SQL Server stand-in): 020 GeraetDialog.Update. Stores the device @id
-- (and its short and long name in the calendar columns that show it).
drop function if exists PRC_UPDATE_GERAET;
create function PRC_UPDATE_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    takt int default null,
    "5in2" boolean default false,
    beginn timestamp default null,
    text text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_GERAET r
    set GER_KURZ = kurz, GER_NAME = name, GER_TEXT = text, GER_TAKT = coalesce(takt, r.GER_TAKT), GER_BEGINN = beginn,
        GER_5IN2 = coalesce("5in2", false), GER_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), GER_TIMESTAMP = localtimestamp
    where r.GER_ID = id;
    update ST_KALENDERSPALTE s set KSP_KURZ = kurz, KSP_NAME = name where s.KSP_GER_ID = id;
    return 0;
end $$;
