-- PRC_CHECK_TARIF (PostgreSQL, for the SQL Server stand-in): 020 TarifDialog and 014 XmlTarif ask before
-- deleting whether the tariff @id is still used (patients, open prescriptions). A use is an error
-- (ST_ERROR row, return value > 0) whose ResultText names where.
drop function if exists PRC_CHECK_TARIF;
create function PRC_CHECK_TARIF(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_PATIENT p where p.PAT_TAR_ID = id and coalesce(p.PAT_STATUS, 'A') <> 'D')
       or exists (select 1 from ST_PATIENT_MANDANT pm where pm.PMA_TAR_ID = id) then
        return HLP_ERROR(99, 'PRC_CHECK_TARIF', 'Patienten');
    end if;
    if exists (select 1 from ST_AUFTRAG a where a.AUF_TAR_ID = id and coalesce(a.AUF_STATUS, 'A') = 'A') then
        return HLP_ERROR(99, 'PRC_CHECK_TARIF', 'Verordnungen');
    end if;
    return 0;
end $$;
