-- PRC_CHECK_LEISTUNGSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 LeistungsgruppeDialog asks
-- before deleting whether the service group @id is still used (future appointments, open
-- prescriptions, tariffs). A use is an error (ST_ERROR row, return value > 0) whose ResultText names
-- where.
drop function if exists PRC_CHECK_LEISTUNGSGRUPPE;
create function PRC_CHECK_LEISTUNGSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_LGR_ID = id and t.TER_BEGINN >= localtimestamp and coalesce(t.TER_DELETED, 0) = 0) then
        return HLP_ERROR(99, 'PRC_CHECK_LEISTUNGSGRUPPE', 'Terminen');
    end if;
    if exists (select 1 from ST_AUFTRAG_LEISTUNG l join ST_AUFTRAG a on a.AUF_ID = l.ALE_AUF_ID
               where l.ALE_LGR_ID = id and coalesce(a.AUF_STATUS, 'A') = 'A') then
        return HLP_ERROR(99, 'PRC_CHECK_LEISTUNGSGRUPPE', 'Verordnungen');
    end if;
    if exists (select 1 from ST_TARIF_LEISTUNG l where l.TLE_LGR_ID = id) then
        return HLP_ERROR(99, 'PRC_CHECK_LEISTUNGSGRUPPE', 'Tarifen');
    end if;
    return 0;
end $$;
