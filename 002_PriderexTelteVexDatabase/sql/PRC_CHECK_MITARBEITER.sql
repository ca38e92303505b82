-- PRC_CHECK_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog asks before deleting
-- whether the Mitarbeiter @id is still used (Terminen, Benutzern). A use is an error (ST_ERROR row, return value > 0)
-- whose ResultText names where, for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_MITARBEITER;
create function PRC_CHECK_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_MIT_ID = id and t.TER_BEGINN >= localtimestamp and coalesce(t.TER_DELETED, 0) = 0) then
        return HLP_ERROR(99, 'PRC_CHECK_MITARBEITER', 'Terminen');
    end if;
    if exists (select 1 from ST_BENUTZER b where b.BEN_MIT_ID = id and coalesce(b.BEN_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_MITARBEITER', 'Benutzern');
    end if;
    return 0;
end $$;
