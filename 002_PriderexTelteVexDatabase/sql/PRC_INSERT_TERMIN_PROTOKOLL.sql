-- PRC_INSERT_TERMIN_PROTOKOLL (PostgreSQL, for the SQL Server stand-in): 002 DbTermin.InsertProtokoll
-- and 021 TerminRepository log a change of appointment @id: @flags (TerminProtokollTyp bits) go
-- to TPR_TYP, the values before the change (as the caller passes them) to the TER_ columns.
-- 021 also passes @active: false writes nothing.
drop function if exists PRC_INSERT_TERMIN_PROTOKOLL;
create function PRC_INSERT_TERMIN_PROTOKOLL(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    flags int default null, man_id int default null, status varchar default null, typ int default null,
    beginn timestamp default null, dauer int default null, auf_id int default null, pat_id int default null,
    gru_id int default null, lgr_id int default null, lei_id int default null, mit_id int default null,
    rau_id int default null, ger_id int default null, ser_id int default null,
    hausbesuch boolean default null, active boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    if coalesce(active, true) then
        insert into ST_TERMIN_PROTOKOLL (TER_ID, TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE,
            TER_PAT_ID, TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_LEI_KURZ, TPR_TYP, TPR_TEXT,
            TPR_BEN_KURZ, TPR_ANM_ID, TPR_ZEIT)
        values (id, (select t.TER_GUID from ST_TERMIN t where t.TER_ID = id), typ, status, beginn,
            beginn + make_interval(mins => coalesce(dauer, 0)), pat_id, mit_id, rau_id, ger_id,
            (select l.LEI_KURZ from ST_LEISTUNG l where l.LEI_ID = lei_id), flags,
            concat_ws(', ', 'MAN ' || man_id, 'AUF ' || auf_id, 'GRU ' || gru_id, 'LGR ' || lgr_id,
                      'SER ' || ser_id, case when hausbesuch then 'Hausbesuch' end),
            ben_kurz, HLP_ANM_ID(ben_kurz, anm_zeit), localtimestamp);
    end if;
    retvalue := 0;
end $$;
