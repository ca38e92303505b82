-- PRC_DELETE_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog and 014 XmlPatient
-- deactivate the patient @id (status D) and its addresses. @tablename/@prefix come from the shared
-- delete parameters of the dialog and are not needed.
drop function if exists PRC_DELETE_PATIENT;
create function PRC_DELETE_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    tablename varchar default null,
    prefix varchar default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_PATIENT p set PAT_STATUS = 'D', PAT_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), PAT_TIMESTAMP = localtimestamp, Modified = 1
    where p.PAT_ID = id;
    update ST_ADRESSE a set ADR_STATUS = 'D'
    where a.ADR_ID in (select pa.PAD_ADR_ID from ST_PATIENT_ADRESSE pa where pa.PAD_PAT_ID = id);
    return 0;
end $$;
