-- PRC_CHECK_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 LeistungDialog asks before deleting
-- whether the Leistung @id is still used (Terminen, Leistungsgruppen). A use is an error (ST_ERROR row, return value > 0)
-- whose ResultText names where, for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_LEISTUNG;
create function PRC_CHECK_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_LEI_ID = id and t.TER_BEGINN >= localtimestamp and coalesce(t.TER_DELETED, 0) = 0) then
        return HLP_ERROR(99, 'PRC_CHECK_LEISTUNG', 'Terminen');
    end if;
    if exists (select 1 from ST_LEISTUNGSGRUPPE_LEISTUNG x join ST_LEISTUNGSGRUPPE g on g.LGR_ID = x.LGL_LGR_ID where x.LGL_LEI_ID = id and coalesce(g.LGR_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_LEISTUNG', 'Leistungsgruppen');
    end if;
    return 0;
end $$;
