-- PRC_INSERT_GRUPPE_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm books an
-- appointment of group @gru_id at @beginn (type 4, length the sum of the group's services, else
-- 30 minutes, its first service) with the given resources, and enters the group's patients
-- whose time span covers the day. @temp marks it as not yet confirmed. The new TER_ID comes back
-- as the negative return value; the first conflict of a resource is the error.
drop function if exists PRC_INSERT_GRUPPE_TERMIN;
create function PRC_INSERT_GRUPPE_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    beginn timestamp default null, mit_id int default null, rau_id int default null, ger_id int default null,
    text varchar default null, status varchar default null, temp boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_gru ST_GRUPPE%rowtype;
    v_dauer int;
    v_lei int;
    v_feh int;
    v_id int;
begin
    select * into v_gru from ST_GRUPPE g where g.GRU_ID = gru_id;
    v_dauer := coalesce((select sum(l.GRL_DAUER)::int from ST_GRUPPE_LEISTUNG l where l.GRL_GRU_ID = gru_id), 30);
    v_lei := (select l.GRL_REF_ID from ST_GRUPPE_LEISTUNG l where l.GRL_GRU_ID = gru_id and coalesce(l.GRL_REF_TYP, 1) = 1
              order by l.GRL_FOLGE limit 1);
    select min(k.FEH_ID) into v_feh from HLP_KONFLIKT(null, beginn, beginn + make_interval(mins => v_dauer), null,
        nullif(mit_id, 0), nullif(rau_id, 0), nullif(ger_id, 0)) k where k.FEH_ID between 104 and 106;
    if v_feh is not null then
        retvalue := HLP_ERROR(v_feh, 'PRC_INSERT_GRUPPE_TERMIN');
        return;
    end if;
    insert into ST_TERMIN (TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_DAUER, TER_TEXT, TER_GRU_ID,
        TER_GRU_MINIMUM, TER_GRU_MAXIMUM, TER_LEI_ID, TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_TEMP, TER_DELETED,
        TER_ANM_ID, TER_BEN_KURZ, TER_TIMESTAMP)
    values (newid(), 4, coalesce(nullif(status, ''), 'TERMINIERT'), beginn, v_dauer, text, gru_id,
        v_gru.GRU_MINIMUM, v_gru.GRU_MAXIMUM, v_lei, nullif(mit_id, 0), nullif(rau_id, 0), nullif(ger_id, 0),
        coalesce(temp, false), 0, HLP_ANM_ID(ben_kurz, anm_zeit), ben_kurz, localtimestamp)
    returning TER_ID into v_id;
    perform HLP_TERMIN_NAMEN(v_id);
    perform HLP_GRUPPE_TEILNEHMER(v_id, gru_id, ben_kurz, anm_zeit);
    retvalue := -v_id;
end $$;
