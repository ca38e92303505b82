-- PRC_CHECK_KATEGORIE (PostgreSQL, for the SQL Server stand-in): 020 KategorieDialog and 014 XmlKategorie
-- ask before deleting whether the category @id is still used (patients, future appointments). A use
-- is an error (ST_ERROR row, return value > 0) whose ResultText names where.
drop function if exists PRC_CHECK_KATEGORIE;
create function PRC_CHECK_KATEGORIE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_PATIENT p where p.PAT_KAT_ID = id and coalesce(p.PAT_STATUS, 'A') <> 'D')
       or exists (select 1 from ST_PATIENT_MANDANT pm where pm.PMA_KAT_ID = id) then
        return HLP_ERROR(99, 'PRC_CHECK_KATEGORIE', 'Patienten');
    end if;
    if exists (select 1 from ST_TERMIN t where t.TER_KAT_ID = id and t.TER_BEGINN >= localtimestamp and coalesce(t.TER_DELETED, 0) = 0) then
        return HLP_ERROR(99, 'PRC_CHECK_KATEGORIE', 'Terminen');
    end if;
    return 0;
end $$;
