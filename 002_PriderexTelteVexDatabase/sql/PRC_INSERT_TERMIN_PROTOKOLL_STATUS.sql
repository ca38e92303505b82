-- PRC_INSERT_TERMIN_PROTOKOLL_STATUS (PostgreSQL, for the SQL Server stand-in): 002
-- DbTermin.InsertProtokollStatus logs the status change of appointment @id to @status (type 2).
drop function if exists PRC_INSERT_TERMIN_PROTOKOLL_STATUS;
create function PRC_INSERT_TERMIN_PROTOKOLL_STATUS(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    status varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    insert into ST_TERMIN_PROTOKOLL (TER_ID, TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE,
        TER_PAT_ID, TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_LEI_KURZ, TPR_TYP, TPR_TEXT, TPR_BEN_KURZ, TPR_ANM_ID, TPR_ZEIT)
    select t.TER_ID, t.TER_GUID, t.TER_TYP, t.TER_STATUS, t.TER_BEGINN, t.TER_ENDE, t.TER_PAT_ID, t.TER_MIT_ID,
        t.TER_RAU_ID, t.TER_GER_ID, t.TER_LEI_KURZ, 2, status, ben_kurz, HLP_ANM_ID(ben_kurz, anm_zeit), localtimestamp
    from ST_TERMIN t where t.TER_ID = id;
    retvalue := 0;
end $$;
