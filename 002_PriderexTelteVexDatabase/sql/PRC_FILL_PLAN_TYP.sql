-- PRC_FILL_PLAN_TYP (PostgreSQL, for the SQL Server stand-in): 020 PlanSchichtwechselDialog reads the
-- plan rows of type @typ (-1, shift changes) of the resource @mit_id, @rau_id or @ger_id, with the
-- DATUM and the WOCHENTAG's name that its grid shows and writes for new rows.
drop function if exists PRC_FILL_PLAN_TYP;
create function PRC_FILL_PLAN_TYP(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    typ int default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select p.*, date_trunc('day', p.PLA_BEGINN) as DATUM,
                      (array['Montag', 'Dienstag', 'Mittwoch', 'Donnerstag', 'Freitag', 'Samstag', 'Sonntag'])[p.PLA_WOCHENTAG]::varchar as WOCHENTAG
               from ST_PLAN p
               where p.PLA_TYP = typ
                 and p.PLA_MIT_ID is not distinct from mit_id
                 and p.PLA_RAU_ID is not distinct from rau_id
                 and p.PLA_GER_ID is not distinct from ger_id
               order by p.PLA_WOCHENTAG, p.PLA_BEGINN;
    return next c;
end $$;
