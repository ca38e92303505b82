-- PRC_UPDATE_TERMIN_WARTELISTE (PostgreSQL, for the SQL Server stand-in): 010 SmsWartelisteReader
-- notes the SMS @smsid sent to waiting patient @pat_id of appointment @ter_id, and when.
drop function if exists PRC_UPDATE_TERMIN_WARTELISTE;
create function PRC_UPDATE_TERMIN_WARTELISTE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null,
    pat_id int default null, smsid varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN_WARTELISTE w set TER_SMSID = smsid, TER_SMSDATUM = localtimestamp
    where w.TER_ID = ter_id and w.TER_PAT_ID = pat_id;
    retvalue := 0;
end $$;
