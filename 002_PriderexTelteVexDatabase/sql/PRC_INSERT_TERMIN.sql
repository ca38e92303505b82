-- PRC_INSERT_TERMIN (PostgreSQL, for the SQL Server stand-in): books one appointment.
-- Callers: 020 TerminSearchDialog, PatientTerminSearchDialog, PatientValnotiaDialog (which names
-- the text @test), 002 DbImport. The new TER_ID comes back as the negative return value; the
-- resources used come back in @new_mit_id/@new_rau_id/@new_ger_id: where none is given, the first
-- of the service's profession, room group and device group that has no appointment then. Refused:
-- an appointment in the past (error 2) unless @checkpast is false, one whose service needs a
-- resource of a group with none free (104/105/106), and, with @strict, one that conflicts (the
-- first HLP_KONFLIKT row). The caller checks the remaining conflicts afterwards (PRC_GET_KONFLIKT).
-- An appointment of group @gru_id gets the group's patients whose time span covers the day.
drop function if exists PRC_INSERT_TERMIN;
create function PRC_INSERT_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null,
    typ int default null, beginn timestamp default null, ende timestamp default null,
    dauer int default null, gesamtdauer int default null,
    inout auf_id int default null, pat_id int default null,
    gru_id int default null, gru_minimum int default null, gru_maximum int default null,
    kat_id int default null, lgr_id int default null, lei_id int default null,
    mit_id int default null, rau_id int default null, ger_id int default null,
    inout new_mit_id int default null, inout new_rau_id int default null, inout new_ger_id int default null,
    ser_id int default null, vorbereitung boolean default null, nachbereitung boolean default null,
    hausbesuch boolean default null, wegegeld boolean default null,
    text varchar default null, test varchar default null, status varchar default null,
    init boolean default null, checkpast boolean default null, bookall int default null,
    strict boolean default null, terminprotokoll boolean default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
    v_ende timestamp := coalesce(ende, beginn + make_interval(mins => coalesce(gesamtdauer, dauer, 0)));
    v_feh int;
begin
    if coalesce(checkpast, false) and beginn < date_trunc('day', localtimestamp) then
        retvalue := HLP_ERROR(2, 'PRC_INSERT_TERMIN');
        return;
    end if;
    mit_id := coalesce(nullif(mit_id, 0), (select m.MIT_ID from ST_LEISTUNG l join ST_MITARBEITER_BERUFSGRUPPE b on b.MBE_BER_ID = l.LEI_BER_ID
        join ST_MITARBEITER m on m.MIT_ID = b.MBE_MIT_ID and coalesce(m.MIT_STATUS, 'A') <> 'D' where l.LEI_ID = lei_id
        and not exists (select 1 from HLP_KONFLIKT(null, beginn, v_ende, null, m.MIT_ID, null, null) k where k.FEH_ID = 104) order by m.MIT_ID limit 1));
    rau_id := coalesce(nullif(rau_id, 0), (select r.RAU_ID from ST_LEISTUNG l join ST_RAUM_RAUMGRUPPE g on g.RRG_RGR_ID = l.LEI_RGR_ID
        join ST_RAUM r on r.RAU_ID = g.RRG_RAU_ID and coalesce(r.RAU_STATUS, 'A') <> 'D' where l.LEI_ID = lei_id
        and not exists (select 1 from HLP_KONFLIKT(null, beginn, v_ende, null, null, r.RAU_ID, null) k where k.FEH_ID = 105) order by r.RAU_ID limit 1));
    ger_id := coalesce(nullif(ger_id, 0), (select r.GER_ID from ST_LEISTUNG l join ST_GERAET_GERAETEGRUPPE g on g.GGG_GGR_ID = l.LEI_GGR_ID
        join ST_GERAET r on r.GER_ID = g.GGG_GER_ID and coalesce(r.GER_STATUS, 'A') <> 'D' where l.LEI_ID = lei_id
        and not exists (select 1 from HLP_KONFLIKT(null, beginn, v_ende, null, null, null, r.GER_ID) k where k.FEH_ID = 106) order by r.GER_ID limit 1));
    select case when l.LEI_BER_ID is not null and mit_id is null then 104 when l.LEI_RGR_ID is not null and rau_id is null then 105
                when l.LEI_GGR_ID is not null and ger_id is null then 106 end into v_feh from ST_LEISTUNG l where l.LEI_ID = lei_id;
    if v_feh is null and coalesce(strict, false) then
        select k.FEH_ID into v_feh from HLP_KONFLIKT(null, beginn, v_ende, pat_id, nullif(mit_id, 0),
               nullif(rau_id, 0), nullif(ger_id, 0)) k limit 1;
    end if;
    if v_feh is not null then
        retvalue := HLP_ERROR(v_feh, 'PRC_INSERT_TERMIN');
        return;
    end if;
    insert into ST_TERMIN (TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE, TER_DAUER, TER_TEXT,
        TER_AUF_ID, TER_PAT_ID, TER_GRU_ID, TER_GRU_MINIMUM, TER_GRU_MAXIMUM, TER_KAT_ID, TER_LGR_ID,
        TER_LEI_ID, TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_SER_ID, TER_VORBEREITUNG, TER_NACHBEREITUNG,
        TER_HAUSBESUCH, TER_WEGEGELD, TER_DELETED, TER_ANM_ID, TER_BEN_KURZ, TER_TIMESTAMP)
    values (newid(), coalesce(typ, 1), coalesce(nullif(status, ''), 'TERMINIERT'), beginn, v_ende,
        coalesce(dauer, (extract(epoch from v_ende - beginn) / 60)::int), coalesce(text, test),
        nullif(auf_id, 0), nullif(pat_id, 0), nullif(gru_id, 0), gru_minimum, gru_maximum, nullif(kat_id, 0),
        nullif(lgr_id, 0), nullif(lei_id, 0), nullif(mit_id, 0), nullif(rau_id, 0), nullif(ger_id, 0),
        nullif(ser_id, 0), vorbereitung, nachbereitung, hausbesuch, case when wegegeld then 1 else 0 end,
        0, HLP_ANM_ID(ben_kurz, anm_zeit), ben_kurz, localtimestamp)
    returning TER_ID into v_id;
    perform HLP_TERMIN_NAMEN(v_id);
    perform HLP_GRUPPE_TEILNEHMER(v_id, nullif(gru_id, 0), ben_kurz, anm_zeit);
    new_mit_id := nullif(mit_id, 0);
    new_rau_id := nullif(rau_id, 0);
    new_ger_id := nullif(ger_id, 0);
    retvalue := -v_id;
end $$;
