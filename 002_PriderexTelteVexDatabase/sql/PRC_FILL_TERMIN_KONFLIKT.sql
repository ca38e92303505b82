-- PRC_FILL_TERMIN_KONFLIKT (PostgreSQL, for the SQL Server stand-in): 020 TerminTask lists the
-- appointments from today on with recorded conflicts (ST_TERMIN_KONFLIKT), with the conflict text
-- and the appointment's day (TER_DATUM, the list's Tag and Datum).
drop function if exists PRC_FILL_TERMIN_KONFLIKT;
create function PRC_FILL_TERMIN_KONFLIKT(ben_kurz varchar default null, anm_zeit varchar default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select t.*, date_trunc('day', t.TER_BEGINN) as TER_DATUM, k.TFE_ID, k.TFE_FEH_ID, k.TFE_TEXT, k.TFE_TIMESTAMP
               from ST_TERMIN_KONFLIKT k join ST_TERMIN t on t.TER_ID = k.TER_ID
               where coalesce(t.TER_DELETED, 0) <> 1 and t.TER_BEGINN >= current_date
               order by t.TER_BEGINN, k.TFE_ID;
    return next c;
end $$;
