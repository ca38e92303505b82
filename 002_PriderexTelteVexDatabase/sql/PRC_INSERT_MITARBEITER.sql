-- PRC_INSERT_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog.Insert and
-- MainModule (Azure set-up). Inserts an active employee and returns the id negated; with
-- @tagesansicht = '1' the employee also gets a column in the day view (HLP_TAGESANSICHT).
drop function if exists PRC_INSERT_MITARBEITER;
create function PRC_INSERT_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kurz varchar default null,
    nachname varchar default null,
    vorname varchar default null,
    geburtsdatum timestamp default null,
    geschlecht varchar default null,
    titel varchar default null,
    namenszusatz varchar default null,
    takt int default null,
    "5in2" boolean default false,
    beginn timestamp default null,
    hausbesuch boolean default false,
    text text default null,
    rau_id int default null,
    tagesansicht varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_anm int := HLP_ANMELDUNG(ben_kurz, anm_zeit);
    v_name varchar := concat_ws(', ', nullif(nachname, ''), nullif(vorname, ''));
    v_id int;
begin
    insert into ST_MITARBEITER (MIT_GUID, MIT_KURZ, MIT_NAME, MIT_NACHNAME, MIT_VORNAME, MIT_TITEL, MIT_NAMENSZUSATZ,
        MIT_GEBURTSDATUM, MIT_GESCHLECHT, MIT_TEXT, MIT_TAKT, MIT_BEGINN, MIT_5IN2, MIT_HAUSBESUCH, MIT_RAU_ID,
        MIT_STATUS, MIT_ANM_ID, MIT_TIMESTAMP, ResourceShortName, ResourceName, Modified)
    values (gen_random_uuid(), kurz, v_name, nachname, vorname, titel, namenszusatz,
        geburtsdatum, nullif(geschlecht, ''), text, coalesce(takt, 15), beginn, coalesce("5in2", false), coalesce(hausbesuch, false), rau_id,
        'A', v_anm, localtimestamp, kurz, v_name, 0)
    returning MIT_ID into v_id;
    if tagesansicht = '1' then
        perform HLP_TAGESANSICHT(v_id, null, null, kurz, v_name, v_anm);
    end if;
    return -v_id;
end $$;
