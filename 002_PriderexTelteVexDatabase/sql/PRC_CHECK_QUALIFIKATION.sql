-- PRC_CHECK_QUALIFIKATION (PostgreSQL, for the SQL Server stand-in): 020 QualifikationDialog asks before deleting
-- whether the Qualifikation @id is still used (Mitarbeitern, Leistungen). A use is an error (ST_ERROR row, return value > 0)
-- whose ResultText names where, for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_QUALIFIKATION;
create function PRC_CHECK_QUALIFIKATION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_MITARBEITER_QUALIFIKATION x join ST_MITARBEITER m on m.MIT_ID = x.MQU_MIT_ID where x.MQU_QUA_ID = id and coalesce(m.MIT_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_QUALIFIKATION', 'Mitarbeitern');
    end if;
    if exists (select 1 from ST_LEISTUNG l where l.LEI_QUA_ID = id and coalesce(l.LEI_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_QUALIFIKATION', 'Leistungen');
    end if;
    return 0;
end $$;
