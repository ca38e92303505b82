-- PRC_UPDATE_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm (move/resize a
-- cell, also each part of a multi-resource appointment in one transaction) and TerminMultiDialog
-- write the appointment @id's time, resources and data. Error 3 for a change of an appointment
-- in the past unless @init; with @full the end, duration and remaining fields are written as
-- given, else (a move) the appointment keeps its duration from the new begin. The recorded
-- conflicts (ST_TERMIN_KONFLIKT) of this and of the other appointments are taken anew.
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
    perform PRC_GET_KONFLIKT(k.TER_ID) from (select distinct x.TER_ID from ST_TERMIN_KONFLIKT x union select id) k;
    retvalue := 0;
end $$;
