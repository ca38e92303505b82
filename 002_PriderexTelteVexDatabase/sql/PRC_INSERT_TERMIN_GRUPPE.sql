-- PRC_INSERT_TERMIN_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm and
-- GruppeTerminSearchDialog add patient @pat_id (prescription @auf_id, client @man_id) to the
-- group appointment @ter_id (@gru_id). Error 40 when the patient is in it or on its waiting list; when it is
-- full (TER_GRU_MAXIMUM) the patient goes on its waiting list (with PAT_MOBIL, for the SMS offer) while the group's waiting list
-- (GRU_WARTELISTE) has room, else error 41 (80 when the waiting list is full too).
drop function if exists PRC_INSERT_TERMIN_GRUPPE;
create function PRC_INSERT_TERMIN_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null,
    gru_id int default null, pat_id int default null, auf_id int default null, man_id int default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ter ST_TERMIN%rowtype;
    v_warte int;
begin
    select * into v_ter from ST_TERMIN t where t.TER_ID = ter_id;
    if v_ter.TER_ID is null or coalesce(v_ter.TER_DELETED, 0) = 1 then
        retvalue := HLP_ERROR(39, 'PRC_INSERT_TERMIN_GRUPPE');
        return;
    end if;
    if exists (select 1 from ST_TERMIN_GRUPPE g where g.TER_ID = ter_id and g.TER_PAT_ID = pat_id
               and coalesce(g.TER_DELETED, 0) <> 1)
       or exists (select 1 from ST_TERMIN_WARTELISTE w where w.TER_ID = ter_id and w.TER_PAT_ID = pat_id) then
        retvalue := HLP_ERROR(40, 'PRC_INSERT_TERMIN_GRUPPE');
        return;
    end if;
    if coalesce(v_ter.TER_GRU_MAXIMUM, 0) > 0 and (select count(*) from ST_TERMIN_GRUPPE g where g.TER_ID = ter_id
            and coalesce(g.TER_DELETED, 0) <> 1) >= v_ter.TER_GRU_MAXIMUM then
        v_warte := coalesce((select gr.GRU_WARTELISTE from ST_GRUPPE gr where gr.GRU_ID = coalesce(gru_id, v_ter.TER_GRU_ID)), 0);
        if v_warte <= 0 then
            retvalue := HLP_ERROR(41, 'PRC_INSERT_TERMIN_GRUPPE');
        elsif (select count(*) from ST_TERMIN_WARTELISTE w where w.TER_ID = ter_id) >= v_warte then
            retvalue := HLP_ERROR(80, 'PRC_INSERT_TERMIN_GRUPPE');
        else
            insert into ST_TERMIN_WARTELISTE (TER_ID, TER_PAT_ID, TER_GRU_ID, TER_MAN_ID, TER_FOLGE, TER_ANM_ID, TER_MOBIL)
            values (ter_id, pat_id, coalesce(gru_id, v_ter.TER_GRU_ID), man_id,
                    (select coalesce(max(w.TER_FOLGE), 0) + 1 from ST_TERMIN_WARTELISTE w where w.TER_ID = ter_id),
                    HLP_ANM_ID(ben_kurz, anm_zeit), (select p.PAT_MOBIL from ST_PATIENT p where p.PAT_ID = pat_id));
            retvalue := 0;
        end if;
        return;
    end if;
    insert into ST_TERMIN_GRUPPE (TER_ID, TER_MAN_ID, TER_STATUS, TER_BEGINN, TER_ENDE, TER_GRU_ID, TER_GRU_NAME,
        TER_AUF_ID, TER_PAT_ID, TER_PAT_NACHNAME, TER_PAT_VORNAME, TER_PAT_GEBURTSDATUM, TER_PAT_GESCHLECHT,
        TER_LEI_ID, TER_LEI_KURZ, TER_MIT_ID, TER_MIT_KURZ, TER_RAU_ID, TER_RAU_KURZ, TER_GER_ID, TER_GER_KURZ,
        TER_SMS, TER_DELETED, TER_ANM_ID)
    select ter_id, coalesce(nullif(man_id, 0), (select a.AUF_MAN_ID from ST_AUFTRAG a where a.AUF_ID = auf_id)),
        v_ter.TER_STATUS, v_ter.TER_BEGINN, v_ter.TER_ENDE, coalesce(nullif(gru_id, 0), v_ter.TER_GRU_ID),
        v_ter.TER_GRU_NAME, nullif(auf_id, 0), pat_id, p.PAT_NACHNAME, p.PAT_VORNAME, p.PAT_GEBURTSDATUM,
        p.PAT_GESCHLECHT, v_ter.TER_LEI_ID, v_ter.TER_LEI_KURZ, v_ter.TER_MIT_ID, v_ter.TER_MIT_KURZ,
        v_ter.TER_RAU_ID, v_ter.TER_RAU_KURZ, v_ter.TER_GER_ID, v_ter.TER_GER_KURZ, v_ter.TER_SMS, 0,
        HLP_ANM_ID(ben_kurz, anm_zeit)
    from (select 1) x left join ST_PATIENT p on p.PAT_ID = pat_id;
    retvalue := 0;
end $$;
