-- PRC_ANONYMIZE_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog, 014 XmlPatient
-- and 021 DataContext remove the personal data of the patient @id: the name becomes "Anonym", the
-- birth date, contact and insurance data, text and address are cleared (also in its appointments,
-- prescriptions and group entries), PAT_ANONYM is set and the patient is deactivated; its planned
-- appointments (future, not deleted) are deleted, so their prescriptions are recounted.
drop function if exists PRC_ANONYMIZE_PATIENT;
create function PRC_ANONYMIZE_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_PATIENT p set PAT_NAME = 'Anonym', PAT_NACHNAME = 'Anonym', PAT_VORNAME = null, PAT_FAMILIENNAME = null,
        PAT_GEBURTSDATUM = null, PAT_TITEL = null, PAT_NAMENSZUSATZ = null, PAT_ZUSATZ = null, PAT_FIRMA = null,
        PAT_TELEFON = null, PAT_MOBIL = null, PAT_EMAIL = null, PAT_VNUMMER = null, PAT_VSTATUS = null,
        PAT_KAS_IK = null, PAT_KAS_NAME = null, PAT_TEXT = null, PAT_ANONYM = true, PAT_STATUS = 'D',
        PAT_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), PAT_TIMESTAMP = localtimestamp, Modified = 1
    where p.PAT_ID = id;
    update ST_ADRESSE a set ADR_ANREDEKURZ = null, ADR_ANREDELANG = null, ADR_NAME = 'Anonym', ADR_ZUSATZ = null,
        ADR_STRASSE = null, ADR_PLZ = null, ADR_ORT = null, ADR_TELEFON = null, ADR_FIRMA = null, ADR_MOBIL = null,
        ADR_FAX = null, ADR_EMAIL = null, ADR_WEB = null, ADR_TEXT = null, ADR_STATUS = 'D'
    where a.ADR_ID in (select pa.PAD_ADR_ID from ST_PATIENT_ADRESSE pa where pa.PAD_PAT_ID = id);
    update ST_PATIENT_ADRESSE pa set PAD_PAT_NAME = 'Anonym' where pa.PAD_PAT_ID = id;
    update ST_TERMIN t set TER_DELETED = 1 where t.TER_PAT_ID = id and coalesce(t.TER_DELETED, 0) = 0 and t.TER_BEGINN > localtimestamp;
    update ST_TERMIN t set TER_PAT_NAME = 'Anonym', TER_PAT_NACHNAME = 'Anonym', TER_PAT_VORNAME = null,
        TER_PAT_GEBURTSDATUM = null, TER_MOBIL = null
    where t.TER_PAT_ID = id;
    update ST_AUFTRAG a set AUF_PAT_NACHNAME = 'Anonym', AUF_PAT_VORNAME = null, AUF_PAT_GEBURTSDATUM = null
    where a.AUF_PAT_ID = id;
    update ST_GRUPPE_PATIENT g set GRP_PAT_NACHNAME = 'Anonym', GRP_PAT_VORNAME = null, GRP_PAT_GEBURTSDATUM = null
    where g.GRP_PAT_ID = id;
    delete from ST_PATIENT_VALNOTIA v where v.PJI_PAT_ID = id;
    return 0;
end $$;
