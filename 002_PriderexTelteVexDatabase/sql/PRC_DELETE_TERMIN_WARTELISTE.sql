-- PRC_DELETE_TERMIN_WARTELISTE (PostgreSQL, for the SQL Server stand-in): 010 SmsWartelisteReader
-- takes patient @pat_id off the waiting list of appointment @ter_id.
drop function if exists PRC_DELETE_TERMIN_WARTELISTE;
create function PRC_DELETE_TERMIN_WARTELISTE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null,
    pat_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_TERMIN_WARTELISTE w where w.TER_ID = ter_id and w.TER_PAT_ID = pat_id;
    retvalue := 0;
end $$;
