-- PRC_JOIN_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog and 014 XmlPatient join
-- the duplicate @dublette_id into the patient @pat_id: its appointments, prescriptions, series,
-- groups and waiting-list entries move to @pat_id, and the duplicate is deactivated (status D) with
-- PAT_DUP_ID naming the patient it went into.
drop function if exists PRC_JOIN_PATIENT;
create function PRC_JOIN_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    pat_id int default null,
    dublette_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    p ST_PATIENT%rowtype;
begin
    select * into p from ST_PATIENT x where x.PAT_ID = pat_id;
    if p.PAT_ID is null or dublette_id is null or dublette_id = pat_id then
        return 0;
    end if;
    update ST_TERMIN t set TER_PAT_ID = p.PAT_ID, TER_PAT_NAME = p.PAT_NAME, TER_PAT_NACHNAME = p.PAT_NACHNAME,
        TER_PAT_VORNAME = p.PAT_VORNAME, TER_PAT_GEBURTSDATUM = p.PAT_GEBURTSDATUM, TER_PAT_GESCHLECHT = p.PAT_GESCHLECHT
    where t.TER_PAT_ID = dublette_id;
    update ST_AUFTRAG a set AUF_PAT_ID = p.PAT_ID, AUF_PAT_NACHNAME = p.PAT_NACHNAME, AUF_PAT_VORNAME = p.PAT_VORNAME,
        AUF_PAT_GEBURTSDATUM = p.PAT_GEBURTSDATUM, AUF_PAT_GESCHLECHT = p.PAT_GESCHLECHT
    where a.AUF_PAT_ID = dublette_id;
    update ST_SERIE s set SER_PAT_ID = p.PAT_ID where s.SER_PAT_ID = dublette_id;
    update ST_GRUPPE_PATIENT g set GRP_PAT_ID = p.PAT_ID, GRP_PAT_NACHNAME = p.PAT_NACHNAME, GRP_PAT_VORNAME = p.PAT_VORNAME,
        GRP_PAT_GEBURTSDATUM = p.PAT_GEBURTSDATUM, GRP_PAT_GESCHLECHT = p.PAT_GESCHLECHT
    where g.GRP_PAT_ID = dublette_id;
    update ST_TERMIN_WARTELISTE w set TER_PAT_ID = p.PAT_ID where w.TER_PAT_ID = dublette_id;
    update ST_TERMIN_GRUPPE g set TER_PAT_ID = p.PAT_ID where g.TER_PAT_ID = dublette_id;
    update ST_PATIENT x set PAT_STATUS = 'D', PAT_DUP_ID = p.PAT_ID, PAT_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit),
        PAT_TIMESTAMP = localtimestamp, Modified = 1
    where x.PAT_ID = dublette_id;
    update ST_ADRESSE a set ADR_STATUS = 'D'
    where a.ADR_ID in (select pa.PAD_ADR_ID from ST_PATIENT_ADRESSE pa where pa.PAD_PAT_ID = dublette_id);
    return 0;
end $$;
