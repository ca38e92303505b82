-- PRC_CHECK_MANDANT (PostgreSQL, for the SQL Server stand-in): 014 XmlMandant asks before deleting
-- whether the client @id is still used (patients, open prescriptions). A use is an error (ST_ERROR
-- row, return value > 0) whose ResultText names where.
drop function if exists PRC_CHECK_MANDANT;
create function PRC_CHECK_MANDANT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_PATIENT_MANDANT pm join ST_PATIENT p on p.PAT_ID = pm.PMA_PAT_ID
               where pm.PMA_MAN_ID = id and coalesce(p.PAT_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_MANDANT', 'Patienten');
    end if;
    if exists (select 1 from ST_AUFTRAG a where a.AUF_MAN_ID = id and coalesce(a.AUF_STATUS, 'A') = 'A') then
        return HLP_ERROR(99, 'PRC_CHECK_MANDANT', 'Verordnungen');
    end if;
    return 0;
end $$;
