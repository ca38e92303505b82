-- PRC_RESTORE_SERIE (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog takes back the end
-- of series @id (and those of its SER_GUID): the series runs on and the appointments deleted
-- with it (GELOESCHT, from today on) are booked again.
drop function if exists PRC_RESTORE_SERIE;
create function PRC_RESTORE_SERIE(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_guid uuid := (select s.SER_GUID from ST_SERIE s where s.SER_ID = id);
begin
    update ST_SERIE s set SER_ABGESETZT = null,
        SER_STATUS = case when s.SER_STATUS = 'GELOESCHT' then null else s.SER_STATUS end, SER_TIMESTAMP = localtimestamp
    where s.SER_ID = id or s.SER_GUID = v_guid;
    update ST_TERMIN t set TER_STATUS = coalesce(nullif(s.SER_STATUS, ''), 'TERMINIERT'), TER_DELETED = 0,
        TER_TIMESTAMP = localtimestamp, TER_BEN_KURZ = ben_kurz, TER_NOTRIGGER = 1
    from ST_SERIE s
    where s.SER_ID = t.TER_SER_ID and (s.SER_ID = id or s.SER_GUID = v_guid)
      and t.TER_STATUS = 'GELOESCHT' and t.TER_BEGINN >= current_date;
    retvalue := 0;
end $$;
