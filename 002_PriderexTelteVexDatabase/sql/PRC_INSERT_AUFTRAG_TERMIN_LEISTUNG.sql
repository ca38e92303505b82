-- PRC_INSERT_AUFTRAG_TERMIN_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm
-- books an appointment at @beginn for the service line @ale_id of a prescription (its service,
-- ALE_DAUER, patient and prescription) with the given resources. Error 19 when the line has no
-- open appointments left (ALE_OFFEN 0), else as PRC_INSERT_TERMIN; TRG_ST_TERMIN_AUFTRAG recounts
-- the line's ALE_OFFEN. @temp marks it as not yet confirmed; @recalc as passed. The new TER_ID comes back
-- as the negative return value.
drop function if exists PRC_INSERT_AUFTRAG_TERMIN_LEISTUNG;
create function PRC_INSERT_AUFTRAG_TERMIN_LEISTUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, ale_id int default null,
    beginn timestamp default null, mit_id int default null, rau_id int default null, ger_id int default null,
    status varchar default null, temp boolean default null, recalc boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ale ST_AUFTRAG_LEISTUNG%rowtype;
    v_auf ST_AUFTRAG%rowtype;
begin
    select * into v_ale from ST_AUFTRAG_LEISTUNG a where a.ALE_ID = ale_id;
    select * into v_auf from ST_AUFTRAG a where a.AUF_ID = v_ale.ALE_AUF_ID;
    if v_ale.ALE_ID is null or coalesce(v_ale.ALE_OFFEN, 1) <= 0 then
        retvalue := HLP_ERROR(19, 'PRC_INSERT_AUFTRAG_TERMIN_LEISTUNG');
        return;
    end if;
    select i.retvalue into retvalue from PRC_INSERT_TERMIN(ben_kurz => ben_kurz, anm_zeit => anm_zeit, typ => 2,
        beginn => beginn,
        dauer => coalesce(nullif(v_ale.ALE_DAUER, 0), (select nullif(l.LEI_DAUER, 0) from ST_LEISTUNG l where l.LEI_ID = v_ale.ALE_LEI_ID), 30),
        auf_id => v_auf.AUF_ID, pat_id => v_auf.AUF_PAT_ID, lei_id => v_ale.ALE_LEI_ID, lgr_id => v_ale.ALE_LGR_ID,
        mit_id => mit_id, rau_id => rau_id, ger_id => ger_id, hausbesuch => v_auf.AUF_HAUSBESUCH,
        status => status, strict => true) i;
    if retvalue < 0 then
        update ST_TERMIN t set TER_TEMP = coalesce(temp, false), TER_MAN_ID = v_auf.AUF_MAN_ID, TER_NOTRIGGER = 1
        where t.TER_ID = -retvalue;
    end if;
end $$;
