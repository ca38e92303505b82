-- PRC_CHECK_RAUM (PostgreSQL, for the SQL Server stand-in): 020 RaumDialog asks before deleting
-- whether the Raum @id is still used (Terminen, Mitarbeitern). A use is an error (ST_ERROR row, return value > 0)
-- whose ResultText names where, for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_RAUM;
create function PRC_CHECK_RAUM(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_RAU_ID = id and t.TER_BEGINN >= localtimestamp and coalesce(t.TER_DELETED, 0) = 0) then
        return HLP_ERROR(99, 'PRC_CHECK_RAUM', 'Terminen');
    end if;
    if exists (select 1 from ST_MITARBEITER m where m.MIT_RAU_ID = id and coalesce(m.MIT_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_RAUM', 'Mitarbeitern');
    end if;
    return 0;
end $$;
