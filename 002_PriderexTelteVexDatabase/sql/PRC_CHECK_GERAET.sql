-- PRC_CHECK_GERAET (PostgreSQL, for the SQL Server stand-in): 020 GeraetDialog asks before deleting
-- whether the Gerät @id is still used (Terminen). A use is an error (ST_ERROR row, return value > 0)
-- whose ResultText names where, for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_GERAET;
create function PRC_CHECK_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_GER_ID = id and t.TER_BEGINN >= localtimestamp and coalesce(t.TER_DELETED, 0) = 0) then
        return HLP_ERROR(99, 'PRC_CHECK_GERAET', 'Terminen');
    end if;
    return 0;
end $$;
