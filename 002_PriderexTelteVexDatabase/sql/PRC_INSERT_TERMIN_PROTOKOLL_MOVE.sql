-- PRC_INSERT_TERMIN_PROTOKOLL_MOVE (PostgreSQL, for the SQL Server stand-in): 002
-- DbTermin.InsertProtokollMove logs the move of appointment @id (@flags: day, time, staff,
-- room, device bits) with the values before the move.
drop function if exists PRC_INSERT_TERMIN_PROTOKOLL_MOVE;
create function PRC_INSERT_TERMIN_PROTOKOLL_MOVE(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    flags int default null, beginn timestamp default null, mit_id int default null,
    rau_id int default null, ger_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    insert into ST_TERMIN_PROTOKOLL (TER_ID, TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE,
        TER_PAT_ID, TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_LEI_KURZ, TPR_TYP, TPR_BEN_KURZ, TPR_ANM_ID, TPR_ZEIT)
    select t.TER_ID, t.TER_GUID, t.TER_TYP, t.TER_STATUS, beginn,
        beginn + make_interval(mins => coalesce(t.TER_DAUER, 0)), t.TER_PAT_ID, mit_id, rau_id, ger_id,
        t.TER_LEI_KURZ, flags, ben_kurz, HLP_ANM_ID(ben_kurz, anm_zeit), localtimestamp
    from ST_TERMIN t where t.TER_ID = id;
    retvalue := 0;
end $$;
