-- PRC_UPDATE_TERMIN_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 020 PatientTerminDialog,
-- AuftragDialog and 014 XmlAuftrag link appointment @id to prescription @auf_id (null unlinks)
-- and patient @pat_id; with @changeStatus a linked appointment in the past counts as attended. A
-- patient appointment (type 1) becomes a prescription appointment (type 2, the prescription's client)
-- and back when unlinked, as AuftragDialog's rollback expects; TRG_ST_TERMIN_AUFTRAG recounts both
-- prescriptions.
drop function if exists PRC_UPDATE_TERMIN_AUFTRAG;
create function PRC_UPDATE_TERMIN_AUFTRAG(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    auf_id int default null, pat_id int default null, changestatus boolean default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN t set TER_AUF_ID = nullif(auf_id, 0),
        TER_TYP = case when nullif(auf_id, 0) is null and t.TER_TYP = 2 then 1
                       when nullif(auf_id, 0) is not null and t.TER_TYP = 1 then 2 else t.TER_TYP end,
        TER_MAN_ID = case when t.TER_TYP in (1, 2) then (select a.AUF_MAN_ID from ST_AUFTRAG a where a.AUF_ID = auf_id) else t.TER_MAN_ID end,
        TER_AUF_NUMMER = case when auf_id > 0 then t.TER_AUF_NUMMER end, TER_AUF_ANZAHL = case when auf_id > 0 then t.TER_AUF_ANZAHL end,
        TER_AUF_COUNT = case when auf_id > 0 then t.TER_AUF_COUNT end, TER_NUMMER = case when auf_id > 0 then t.TER_NUMMER end,
        TER_PAT_ID = coalesce(nullif(pat_id, 0), t.TER_PAT_ID),
        TER_STATUS = case when coalesce(changestatus, false) and nullif(auf_id, 0) is not null
                           and t.TER_BEGINN < localtimestamp and t.TER_STATUS = 'TERMINIERT'
                          then 'WAHRGENOMMEN' else t.TER_STATUS end,
        TER_ANM_ID = HLP_ANM_ID(ben_kurz, anm_zeit), TER_BEN_KURZ = ben_kurz, TER_TIMESTAMP = localtimestamp
    where t.TER_ID = id;
    update ST_TERMIN_GRUPPE g set TER_AUF_ID = nullif(auf_id, 0), TER_TIMESTAMP = localtimestamp
    where g.TER_ID = id and g.TER_PAT_ID = pat_id;
    perform HLP_TERMIN_NAMEN(id);
    retvalue := 0;
end $$;
