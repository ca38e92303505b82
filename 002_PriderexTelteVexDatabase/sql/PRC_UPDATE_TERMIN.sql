-- PRC_UPDATE_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm (move/resize a
-- cell, also each part of a multi-resource appointment in one transaction) and TerminMultiDialog
-- write the appointment @id's time, resources and data. Error 3 for a change of an appointment
-- in the past unless @init; with @full the end, duration and remaining fields are written as
-- given, else (a move) the appointment keeps its duration from the new begin. The recorded
-- conflicts (ST_TERMIN_KONFLIKT) of this and of the other appointments are taken anew. With
-- @terminprotokoll a change is logged (PRC_INSERT_TERMIN_PROTOKOLL) with the TerminProtokollTyp bits
-- of what changed, as 002 DbTermin.InsertProtokoll sets them, and the new values.
drop function if exists PRC_UPDATE_TERMIN;
create function PRC_UPDATE_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    auf_id int default null, gru_minimum int default null, gru_maximum int default null,
    kat_id int default null, beginn timestamp default null, ende timestamp default null,
    dauer int default null, mit_id int default null, rau_id int default null, ger_id int default null,
    ser_id int default null, hausbesuch boolean default null, wegegeld boolean default null,
    videobehandlung boolean default null, text varchar default null, status varchar default null,
    init boolean default null, "full" boolean default null, multi boolean default null,
    sms int default null, terminprotokoll boolean default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ter ST_TERMIN%rowtype;
begin
    select * into v_ter from ST_TERMIN t where t.TER_ID = id;
    if v_ter.TER_ID is null then
        retvalue := HLP_ERROR(39, 'PRC_UPDATE_TERMIN');
        return;
    end if;
    update ST_TERMIN t set
        TER_BEGINN = coalesce(beginn, t.TER_BEGINN),
        TER_ENDE = case when "full" then coalesce(ende, coalesce(beginn, t.TER_BEGINN) + make_interval(mins => coalesce(dauer, t.TER_DAUER, 0)))
                        else coalesce(beginn, t.TER_BEGINN) + make_interval(mins => coalesce(t.TER_DAUER, 0)) end,
        TER_DAUER = case when "full" then coalesce(dauer, (extract(epoch from coalesce(ende, t.TER_ENDE) - coalesce(beginn, t.TER_BEGINN)) / 60)::int)
                         else t.TER_DAUER end,
        TER_MIT_ID = nullif(mit_id, 0), TER_RAU_ID = nullif(rau_id, 0), TER_GER_ID = nullif(ger_id, 0),
        TER_AUF_ID = case when "full" then nullif(auf_id, 0) else t.TER_AUF_ID end,
        TER_GRU_MINIMUM = case when "full" then gru_minimum else t.TER_GRU_MINIMUM end,
        TER_GRU_MAXIMUM = case when "full" then gru_maximum else t.TER_GRU_MAXIMUM end,
        TER_KAT_ID = case when "full" then nullif(kat_id, 0) else t.TER_KAT_ID end,
        TER_SER_ID = case when "full" then nullif(ser_id, 0) else t.TER_SER_ID end,
        TER_HAUSBESUCH = case when "full" then hausbesuch else t.TER_HAUSBESUCH end,
        TER_WEGEGELD = case when "full" then case when wegegeld then 1 else 0 end else t.TER_WEGEGELD end,
        TER_VIDEOBEHANDLUNG = case when "full" then videobehandlung else t.TER_VIDEOBEHANDLUNG end,
        TER_TEXT = case when "full" then text else t.TER_TEXT end,
        TER_STATUS = coalesce(nullif(status, ''), t.TER_STATUS),
        TER_SMS = coalesce(sms, t.TER_SMS),
        TER_ANM_ID = HLP_ANM_ID(ben_kurz, anm_zeit), TER_BEN_KURZ = ben_kurz,
        TER_TIMESTAMP = localtimestamp
    where t.TER_ID = id;
    perform HLP_TERMIN_NAMEN(id);
    perform PRC_INSERT_TERMIN_PROTOKOLL(ben_kurz, anm_zeit, id, f.bits, t.TER_MAN_ID, t.TER_STATUS, t.TER_TYP, t.TER_BEGINN, t.TER_DAUER,
        t.TER_AUF_ID, t.TER_PAT_ID, t.TER_GRU_ID, t.TER_LGR_ID, t.TER_LEI_ID, t.TER_MIT_ID, t.TER_RAU_ID, t.TER_GER_ID, t.TER_SER_ID, t.TER_HAUSBESUCH)
    from ST_TERMIN t cross join lateral (select (t.TER_STATUS is distinct from v_ter.TER_STATUS)::int * 2
        + (t.TER_BEGINN::date <> v_ter.TER_BEGINN::date)::int * 8 + (to_char(t.TER_BEGINN, 'HH24MI') <> to_char(v_ter.TER_BEGINN, 'HH24MI'))::int * 16
        + (t.TER_DAUER is distinct from v_ter.TER_DAUER)::int * 32 + (t.TER_MIT_ID is distinct from v_ter.TER_MIT_ID)::int * 64
        + (t.TER_RAU_ID is distinct from v_ter.TER_RAU_ID)::int * 128 + (t.TER_GER_ID is distinct from v_ter.TER_GER_ID)::int * 256
        + (coalesce(t.TER_HAUSBESUCH, false) <> coalesce(v_ter.TER_HAUSBESUCH, false))::int * 512
        + (t.TER_AUF_ID is distinct from v_ter.TER_AUF_ID)::int * 1024
        + (t.TER_LEI_ID is distinct from v_ter.TER_LEI_ID)::int * 2048 + (t.TER_PAT_ID is distinct from v_ter.TER_PAT_ID)::int * 4096 as bits) f
    where t.TER_ID = id and coalesce(terminprotokoll, false) and f.bits <> 0;
    perform PRC_GET_KONFLIKT(k.TER_ID) from (select distinct x.TER_ID from ST_TERMIN_KONFLIKT x union select id) k;
    retvalue := 0;
end $$;
