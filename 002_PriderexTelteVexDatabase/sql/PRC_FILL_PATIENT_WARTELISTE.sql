-- PRC_FILL_PATIENT_WARTELISTE (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog lists
-- the waiting lists patient @pat_id is on, with the appointment (TER_ columns, TER_DATUM its day) and
-- group name.
drop function if exists PRC_FILL_PATIENT_WARTELISTE;
create function PRC_FILL_PATIENT_WARTELISTE(
    ben_kurz varchar default null, anm_zeit varchar default null, pat_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select t.*, date_trunc('day', t.TER_BEGINN) as TER_DATUM, w.TER_FOLGE as WAR_FOLGE, w.TER_SMSDATUM as WAR_SMSDATUM, g.GRU_NAME
               from ST_TERMIN_WARTELISTE w join ST_TERMIN t on t.TER_ID = w.TER_ID
               left join ST_GRUPPE g on g.GRU_ID = w.TER_GRU_ID
               where w.TER_PAT_ID = pat_id and coalesce(t.TER_DELETED, 0) <> 1
               order by t.TER_BEGINN;
    return next c;
end $$;
