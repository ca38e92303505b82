-- PRC_FILL_TERMIN_PATIENT_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020
-- PatientTerminDialog and 014 PatientTerminImportDialog offer the appointments of the patient
-- of prescription @auf_id that may be linked to it: not deleted, not cancelled, and with no
-- prescription.
drop function if exists PRC_FILL_TERMIN_PATIENT_LEISTUNG;
create function PRC_FILL_TERMIN_PATIENT_LEISTUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, auf_id int default null)
returns setof ST_TERMIN
language sql stable as $$
    select t.* from ST_TERMIN t
    join ST_AUFTRAG a on a.AUF_ID = PRC_FILL_TERMIN_PATIENT_LEISTUNG.auf_id and t.TER_PAT_ID = a.AUF_PAT_ID
    where coalesce(t.TER_DELETED, 0) <> 1
      and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
      and t.TER_AUF_ID is null
    order by t.TER_BEGINN, t.TER_ID
$$;
