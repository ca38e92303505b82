-- PRC_INSERT_PASSIVLEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm adds the
-- service line @ale_id of a prescription as a passive service to the booking of appointment
-- @ter_id: a part at the same time with the same TER_GUID, without resources (TER_PASSIV).
drop function if exists PRC_INSERT_PASSIVLEISTUNG;
create function PRC_INSERT_PASSIVLEISTUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, ale_id int default null,
    ter_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_TERMIN (TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE, TER_DAUER, TER_AUF_ID, TER_PAT_ID,
        TER_MAN_ID, TER_LEI_ID, TER_LGR_ID, TER_PASSIV, TER_FOLGE, TER_DELETED, TER_ANM_ID, TER_BEN_KURZ, TER_TIMESTAMP)
    select t.TER_GUID, t.TER_TYP, t.TER_STATUS, t.TER_BEGINN, t.TER_ENDE, t.TER_DAUER, a.ALE_AUF_ID, t.TER_PAT_ID,
        t.TER_MAN_ID, a.ALE_LEI_ID, a.ALE_LGR_ID, true,
        (select coalesce(max(x.TER_FOLGE), 0) + 1 from ST_TERMIN x where x.TER_GUID = t.TER_GUID),
        0, HLP_ANM_ID(ben_kurz, anm_zeit), ben_kurz, localtimestamp
    from ST_TERMIN t, ST_AUFTRAG_LEISTUNG a where t.TER_ID = ter_id and a.ALE_ID = ale_id
    returning TER_ID into v_id;
    if v_id is null then
        retvalue := HLP_ERROR(39, 'PRC_INSERT_PASSIVLEISTUNG');
        return;
    end if;
    perform HLP_TERMIN_NAMEN(v_id);
    update ST_AUFTRAG_LEISTUNG a set ALE_OFFEN = a.ALE_OFFEN - 1 where a.ALE_ID = ale_id and a.ALE_OFFEN > 0;
    retvalue := -v_id;
end $$;
