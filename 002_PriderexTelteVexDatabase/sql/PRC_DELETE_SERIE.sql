-- PRC_DELETE_SERIE (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog ends series @id
-- (with the series of the same SER_GUID) at @abgesetzt: its appointments from that day on are
-- deleted (GELOESCHT) and the series is discontinued (SER_ABGESETZT, that day); without a date
-- the whole series and all its appointments from today on are deleted. With @terminprotokoll
-- each deleted appointment is logged (type 4, series deleted).
drop function if exists PRC_DELETE_SERIE;
create function PRC_DELETE_SERIE(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    abgesetzt timestamp default null, terminprotokoll boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_guid uuid := (select s.SER_GUID from ST_SERIE s where s.SER_ID = id);
    v_ab timestamp := coalesce(date_trunc('day', abgesetzt), current_date);
begin
    if coalesce(terminprotokoll, false) then
        insert into ST_TERMIN_PROTOKOLL (TER_ID, TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE, TER_PAT_ID,
            TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_LEI_KURZ, TPR_TYP, TPR_BEN_KURZ, TPR_ANM_ID, TPR_ZEIT)
        select t.TER_ID, t.TER_GUID, t.TER_TYP, t.TER_STATUS, t.TER_BEGINN, t.TER_ENDE, t.TER_PAT_ID, t.TER_MIT_ID,
            t.TER_RAU_ID, t.TER_GER_ID, t.TER_LEI_KURZ, 4, ben_kurz, HLP_ANM_ID(ben_kurz, anm_zeit), localtimestamp
        from ST_TERMIN t join ST_SERIE s on s.SER_ID = t.TER_SER_ID
        where (s.SER_ID = id or s.SER_GUID = v_guid) and t.TER_BEGINN >= v_ab and coalesce(t.TER_DELETED, 0) <> 1;
    end if;
    update ST_TERMIN t set TER_STATUS = 'GELOESCHT', TER_DELETED = 1, TER_TIMESTAMP = localtimestamp,
        TER_BEN_KURZ = ben_kurz, TER_NOTRIGGER = 1
    from ST_SERIE s
    where s.SER_ID = t.TER_SER_ID and (s.SER_ID = id or s.SER_GUID = v_guid)
      and t.TER_BEGINN >= v_ab and coalesce(t.TER_DELETED, 0) <> 1;
    update ST_SERIE s set
        SER_ABGESETZT = v_ab, SER_ENDE = coalesce(abgesetzt, s.SER_ENDE),
        SER_STATUS = case when abgesetzt is null then 'GELOESCHT' else s.SER_STATUS end,
        SER_TIMESTAMP = localtimestamp
    where s.SER_ID = id or s.SER_GUID = v_guid;
    retvalue := 0;
end $$;
