-- PRC_INSERT_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog.Insert, 014
-- XmlPatient, 002 DbPatient (card) and DbImport. Inserts an active patient for the client whose IK is
-- @ik (else the first client) and returns its id negated. An empty @nummer takes the next free
-- number (numbers are text, e.g. TurboImport's "TM42"); a number already in use is error 32. The
-- address is made by PRC_INSERT_ADRESSE or, for the dialog, by PRC_GET_PATIENT_ADRESSE.
drop function if exists PRC_INSERT_PATIENT;
create function PRC_INSERT_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    nummer varchar default null,
    nachname varchar default null,
    vorname varchar default null,
    geburtsdatum timestamp default null,
    geschlecht varchar default null,
    titel varchar default null,
    namenszusatz varchar default null,
    telefon varchar default null,
    kat_id int default null,
    tar_id int default null,
    text varchar default null,
    ik varchar default null,
    smseinzel boolean default false,
    smsgruppe boolean default false,
    vnummer varchar default null,
    vstatus varchar default null,
    kas_ik varchar default null,
    kas_name varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
    v_nummer varchar := nullif(trim(coalesce(nummer, '')), '');
    v_man_id int;
begin
    if v_nummer is null then
        v_nummer := coalesce((select max(p.PAT_NUMMER::int) from ST_PATIENT p where p.PAT_NUMMER ~ '^[0-9]{1,9}$'), 0) + 1;
    elsif exists (select 1 from ST_PATIENT p where p.PAT_NUMMER = v_nummer and coalesce(p.PAT_STATUS, 'A') <> 'D') then
        return HLP_ERROR(32, 'PRC_INSERT_PATIENT');
    end if;
    v_man_id := coalesce((select m.MAN_ID from ST_MANDANT m where m.MAN_IK = ik and coalesce(ik, '') <> '' order by m.MAN_ID limit 1),
                         (select min(m.MAN_ID) from ST_MANDANT m));
    insert into ST_PATIENT (PAT_GUID, PAT_NUMMER, PAT_NACHNAME, PAT_VORNAME, PAT_GEBURTSDATUM, PAT_GESCHLECHT, PAT_TITEL,
        PAT_NAMENSZUSATZ, PAT_TELEFON, PAT_KAT_ID, PAT_TAR_ID, PAT_TEXT, PAT_SMSEINZEL, PAT_SMSGRUPPE, PAT_VNUMMER, PAT_VSTATUS,
        PAT_KAS_IK, PAT_KAS_NAME, PAT_STATUS, PAT_ANONYM, PAT_ANM_ID, PAT_TIMESTAMP, Modified)
    values (gen_random_uuid(), v_nummer, nachname, vorname, geburtsdatum, nullif(geschlecht, ''), titel,
        namenszusatz, telefon, kat_id, tar_id, text, coalesce(smseinzel, false), coalesce(smsgruppe, false), vnummer, vstatus,
        kas_ik, kas_name, 'A', false, HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp, 1)
    returning PAT_ID into v_id;
    perform HLP_PATIENT_NAMEN(v_id);
    if v_man_id is not null then
        insert into ST_PATIENT_MANDANT (PMA_MAN_ID, PMA_PAT_ID, PMA_NUMMER, PMA_KAT_ID, PMA_TAR_ID)
        values (v_man_id, v_id, v_nummer, kat_id, tar_id);
    end if;
    return -v_id;
end $$;
