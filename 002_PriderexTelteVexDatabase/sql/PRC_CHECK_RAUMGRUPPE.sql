-- PRC_CHECK_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 RaumgruppeDialog asks before deleting
-- whether the Raumgruppe @id is still used (Leistungen). A use is an error (ST_ERROR row, return value > 0)
-- whose ResultText names where, for the caller's "... wird noch in <ResultText> verwendet".
drop function if exists PRC_CHECK_RAUMGRUPPE;
create function PRC_CHECK_RAUMGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_LEISTUNG l where (l.LEI_RGR_ID = id or l.LEI_H_RGR_ID = id) and coalesce(l.LEI_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_CHECK_RAUMGRUPPE', 'Leistungen');
    end if;
    return 0;
end $$;
