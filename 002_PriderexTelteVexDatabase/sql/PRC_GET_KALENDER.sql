-- PRC_GET_KALENDER (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm loads the calendar @id;
-- MainForm asks without @id for the system calendar of type @typ (1, the day view "Tagesansicht"),
-- which exists once a resource was added to the day view. @name, when given, must match.
drop function if exists PRC_GET_KALENDER;
create function PRC_GET_KALENDER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    typ int default null,
    name varchar default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_KALENDER k
               where (id is null and coalesce(k.KAL_SYSTEM, false) and coalesce(k.KAL_STATUS, 'A') = 'A'
                      and (typ is null or k.KAL_TYP = typ) or k.KAL_ID = id)
                 and (coalesce(name, '') = '' or k.KAL_NAME = name)
               order by k.KAL_ID limit 1;
    return next c;
end $$;
