-- PRC_UPDATE_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog.Update, 014
-- XmlPatient, 002 DbPatient. Writes the patient @id (a number in use by another patient is error
-- 32) and its values for the client of @ik; with @kategorie the category is also set on the
-- patient's future appointments.
drop function if exists PRC_UPDATE_PATIENT;
create function PRC_UPDATE_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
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
    kas_name varchar default null,
    kategorie boolean default false) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_nummer varchar := nullif(trim(coalesce(nummer, '')), '');
    v_man_id int;
begin
    if v_nummer is not null and exists (select 1 from ST_PATIENT p where p.PAT_NUMMER = v_nummer and p.PAT_ID <> id
                                          and coalesce(p.PAT_STATUS, 'A') <> 'D') then
        return HLP_ERROR(32, 'PRC_UPDATE_PATIENT');
    end if;
    update ST_PATIENT p set
        PAT_NUMMER = coalesce(v_nummer, p.PAT_NUMMER), PAT_NACHNAME = nachname, PAT_VORNAME = vorname,
        PAT_GEBURTSDATUM = geburtsdatum, PAT_GESCHLECHT = nullif(geschlecht, ''), PAT_TITEL = titel,
        PAT_NAMENSZUSATZ = namenszusatz, PAT_TELEFON = telefon, PAT_KAT_ID = kat_id, PAT_TAR_ID = tar_id, PAT_TEXT = text,
        PAT_SMSEINZEL = coalesce(smseinzel, false), PAT_SMSGRUPPE = coalesce(smsgruppe, false), PAT_VNUMMER = vnummer,
        PAT_VSTATUS = vstatus, PAT_KAS_IK = kas_ik, PAT_KAS_NAME = kas_name,
        PAT_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), PAT_TIMESTAMP = localtimestamp, Modified = 1
    where p.PAT_ID = id;
    perform HLP_PATIENT_NAMEN(id);

    v_man_id := (select m.MAN_ID from ST_MANDANT m where m.MAN_IK = ik and coalesce(ik, '') <> '' order by m.MAN_ID limit 1);
    if v_man_id is not null then
        update ST_PATIENT_MANDANT pm set PMA_KAT_ID = kat_id, PMA_TAR_ID = tar_id, PMA_NUMMER = coalesce(v_nummer, pm.PMA_NUMMER)
        where pm.PMA_PAT_ID = id and pm.PMA_MAN_ID = v_man_id;
        if not found then
            insert into ST_PATIENT_MANDANT (PMA_MAN_ID, PMA_PAT_ID, PMA_NUMMER, PMA_KAT_ID, PMA_TAR_ID)
            values (v_man_id, id, coalesce(v_nummer, (select p.PAT_NUMMER from ST_PATIENT p where p.PAT_ID = id)), kat_id, tar_id);
        end if;
    end if;

    update ST_TERMIN t set TER_PAT_NACHNAME = nachname, TER_PAT_VORNAME = vorname, TER_PAT_GEBURTSDATUM = geburtsdatum,
        TER_PAT_GESCHLECHT = nullif(geschlecht, ''), TER_PAT_NAME = (select p.PAT_NAME from ST_PATIENT p where p.PAT_ID = id)
    where t.TER_PAT_ID = id and t.TER_BEGINN >= date_trunc('day', localtimestamp);
    if coalesce(kategorie, false) then
        update ST_TERMIN t set TER_KAT_ID = kat_id, TER_KAT_NAME = (select k.KAT_NAME from ST_KATEGORIE k where k.KAT_ID = kat_id)
        where t.TER_PAT_ID = id and t.TER_BEGINN >= localtimestamp;
    end if;
    return 0;
end $$;
