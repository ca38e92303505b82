-- PRC_DELETE_TERMIN_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog takes
-- patient @pat_id out of all appointments of group @gru_id from today on and off their waiting lists.
drop function if exists PRC_DELETE_TERMIN_PATIENT;
create function PRC_DELETE_TERMIN_PATIENT(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    pat_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_TERMIN_GRUPPE g using ST_TERMIN t
    where t.TER_ID = g.TER_ID and t.TER_GRU_ID = gru_id and g.TER_PAT_ID = pat_id and t.TER_BEGINN >= current_date;
    perform PRC_DELETE_TERMIN_WARTELISTE(ben_kurz => ben_kurz, anm_zeit => anm_zeit, ter_id => w.TER_ID, pat_id => pat_id)
    from ST_TERMIN_WARTELISTE w join ST_TERMIN t on t.TER_ID = w.TER_ID where t.TER_GRU_ID = gru_id and w.TER_PAT_ID = pat_id and t.TER_BEGINN >= current_date;
    retvalue := 0;
end $$;
