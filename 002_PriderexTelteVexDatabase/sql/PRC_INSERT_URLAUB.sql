-- PRC_INSERT_URLAUB (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub books leave for the employee
-- @mit_id from the day @von to the day @bis: one appointment of type 6 for each day, 0:00 to the next
-- day, text @text, as 020 MainForm.GetVacations and the calendar read leave (a whole day, 1440
-- minutes, each). Returns the first one's id negated; the employee's free slots of those days are
-- rebuilt. UDF_GET_URLAUBSTERMINE joins the days that follow one another into one leave.
drop function if exists PRC_INSERT_URLAUB;
create function PRC_INSERT_URLAUB(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null,
    von timestamp default null,
    bis timestamp default null,
    text varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
    v_von timestamp := date_trunc('day', least(von, coalesce(bis, von)));
    v_bis timestamp := date_trunc('day', greatest(von, coalesce(bis, von)));
begin
    with i as (insert into ST_TERMIN (TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE, TER_DAUER, TER_TEXT, TER_MIT_ID, TER_MIT_KURZ,
        TER_DELETED, TER_ANM_ID, TER_BEN_KURZ, TER_TIMESTAMP)
    select gen_random_uuid(), 6, 'TERMINIERT', d, d + interval '1 day', 1440, coalesce(text, 'Urlaub'), mit_id,
        (select m.MIT_KURZ from ST_MITARBEITER m where m.MIT_ID = mit_id), 0, HLP_ANMELDUNG(ben_kurz, anm_zeit), ben_kurz, localtimestamp
    from generate_series(v_von, v_bis, interval '1 day') d
    returning TER_ID)
    select min(i.TER_ID) into v_id from i;
    perform HLP_URLAUB_TAGE(mit_id, v_von, v_bis);
    return -v_id;
end $$;
