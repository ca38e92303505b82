-- PRC_UPDATE_RAUM (PostgreSQL, for the SQL Server stand-in): 020 RaumDialog.Update. Stores the room @id
-- (and its short and long name in the calendar columns that show it).
drop function if exists PRC_UPDATE_RAUM;
create function PRC_UPDATE_RAUM(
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
    update ST_RAUM r
    set RAU_KURZ = kurz, RAU_NAME = name, RAU_TEXT = text, RAU_TAKT = coalesce(takt, r.RAU_TAKT), RAU_BEGINN = beginn,
        RAU_5IN2 = coalesce("5in2", false), RAU_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), RAU_TIMESTAMP = localtimestamp
    where r.RAU_ID = id;
    update ST_KALENDERSPALTE s set KSP_KURZ = kurz, KSP_NAME = name where s.KSP_RAU_ID = id;
    return 0;
end $$;
