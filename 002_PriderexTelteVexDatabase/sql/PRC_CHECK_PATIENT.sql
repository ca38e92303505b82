-- PRC_CHECK_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog and 014 XmlPatient
-- ask before deactivating/deleting whether the patient @id is still used (future appointments, open
-- prescriptions). A use is an error (ST_ERROR row, return value > 0) whose ResultText names where,
-- for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_PATIENT;
create function PRC_CHECK_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_PAT_ID = id and t.TER_BEGINN >= localtimestamp and coalesce(t.TER_DELETED, 0) = 0) then
        return HLP_ERROR(99, 'PRC_CHECK_PATIENT', 'Terminen');
    end if;
    if exists (select 1 from ST_AUFTRAG a where a.AUF_PAT_ID = id and coalesce(a.AUF_STATUS, 'A') = 'A') then
        return HLP_ERROR(99, 'PRC_CHECK_PATIENT', 'Verordnungen');
    end if;
    return 0;
end $$;
