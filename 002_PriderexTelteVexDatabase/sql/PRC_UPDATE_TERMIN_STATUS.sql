-- PRC_UPDATE_TERMIN_STATUS (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm (delete,
-- cancel, attend), TerminWahrnehmenDialog, 002 DbSerie.CancelAppointments set the status of the
-- appointment @id; with @multi also of the other parts of the same booking (TER_GUID).
-- GELOESCHT marks it deleted (TER_DELETED 1).
drop function if exists PRC_UPDATE_TERMIN_STATUS;
create function PRC_UPDATE_TERMIN_STATUS(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    status varchar default null, init boolean default null, multi boolean default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_guid uuid := (select t.TER_GUID from ST_TERMIN t where t.TER_ID = id);
begin
    update ST_TERMIN t set
        TER_STATUS = status,
        TER_DELETED = case when status = 'GELOESCHT' then 1 else 0 end,
        TER_ANM_ID = HLP_ANM_ID(ben_kurz, anm_zeit), TER_BEN_KURZ = ben_kurz,
        TER_TIMESTAMP = localtimestamp
    where t.TER_ID = id or (coalesce(multi, false) and v_guid is not null and t.TER_GUID = v_guid);
    update ST_TERMIN_GRUPPE g set TER_STATUS = status,
        TER_DELETED = case when status = 'GELOESCHT' then 1 else 0 end, TER_TIMESTAMP = localtimestamp
    where g.TER_ID = id and status = 'GELOESCHT';
    retvalue := 0;
end $$;
