-- PRC_DELETE_TERMIN_WARTELISTE (PostgreSQL, for the SQL Server stand-in): 010 SmsWartelisteReader
-- (and PRC_CREATE_TERMIN_WARTELISTE, PRC_DELETE_TERMIN_PATIENT) takes patient @pat_id off the waiting
-- list of appointment @ter_id; the ones behind move up one place (TER_FOLGE - 1), so the next is first.
drop function if exists PRC_DELETE_TERMIN_WARTELISTE;
create function PRC_DELETE_TERMIN_WARTELISTE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null,
    pat_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    with d as (delete from ST_TERMIN_WARTELISTE w where w.TER_ID = ter_id and w.TER_PAT_ID = pat_id returning w.TER_FOLGE)
    update ST_TERMIN_WARTELISTE w set TER_FOLGE = w.TER_FOLGE - 1 from d where w.TER_ID = ter_id and w.TER_FOLGE > d.TER_FOLGE;
    retvalue := 0;
end $$;
