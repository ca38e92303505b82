-- PRC_CHECK_BERUFSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 BerufsgruppeDialog asks before deleting
-- whether the Berufsgruppe @id is still used (Mitarbeitern, Qualifikationen, Leistungen). A use is an error (ST_ERROR row, return value > 0)
-- whose ResultText names where, for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_BERUFSGRUPPE;
create function PRC_CHECK_BERUFSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_MITARBEITER_BERUFSGRUPPE x join ST_MITARBEITER m on m.MIT_ID = x.MBE_MIT_ID where x.MBE_BER_ID = id and coalesce(m.MIT_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_BERUFSGRUPPE', 'Mitarbeitern');
    end if;
    if exists (select 1 from ST_QUALIFIKATION q where q.QUA_BER_ID = id and coalesce(q.QUA_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_BERUFSGRUPPE', 'Qualifikationen');
    end if;
    if exists (select 1 from ST_LEISTUNG l where l.LEI_BER_ID = id and coalesce(l.LEI_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_BERUFSGRUPPE', 'Leistungen');
    end if;
    return 0;
end $$;
