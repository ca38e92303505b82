-- PRC_UPDATE_TERMIN_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 020 PatientTerminDialog,
-- AuftragDialog and 014 XmlAuftrag link appointment @id to prescription @auf_id (null unlinks)
-- and patient @pat_id; with @changeStatus a linked appointment in the past counts as attended.
drop function if exists PRC_UPDATE_TERMIN_AUFTRAG;
create function PRC_UPDATE_TERMIN_AUFTRAG(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    auf_id int default null, pat_id int default null, changestatus boolean default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN t set TER_AUF_ID = nullif(auf_id, 0),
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
