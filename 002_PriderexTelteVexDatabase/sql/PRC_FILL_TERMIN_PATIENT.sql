-- PRC_FILL_TERMIN_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog lists
-- the appointments of patient @pat_id, the deleted ones too with @deleted, with those of the
-- groups the patient takes part in (ST_TERMIN_GRUPPE), with the appointment's day (TER_DATUM).
drop function if exists PRC_FILL_TERMIN_PATIENT;
create function PRC_FILL_TERMIN_PATIENT(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    pat_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select t.*, date_trunc('day', t.TER_BEGINN) as TER_DATUM from ST_TERMIN t
    where (t.TER_PAT_ID = pat_id
           or t.TER_ID in (select g.TER_ID from ST_TERMIN_GRUPPE g
                           where g.TER_PAT_ID = pat_id and coalesce(g.TER_DELETED, 0) <> 1))
      and (coalesce(deleted, false) or coalesce(t.TER_DELETED, 0) <> 1)
    order by t.TER_BEGINN desc, t.TER_ID;
    return next c;
end $$;
