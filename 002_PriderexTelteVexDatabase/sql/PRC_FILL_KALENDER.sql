-- PRC_FILL_KALENDER (PostgreSQL, for the SQL Server stand-in): the calendars for 020 FolderForm,
-- KalenderGrid and MainForm (menu, ShowKalender). Deleted ones (status D) only with @deleted; with
-- @mit_id / @rau_id / @ger_id > 0 only calendars with a column of that resource, with @name only
-- calendars of that name. System calendars (day view) come first.
drop function if exists PRC_FILL_KALENDER;
create function PRC_FILL_KALENDER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null,
    name varchar default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_KALENDER k
               where (coalesce(deleted, false) or coalesce(k.KAL_STATUS, 'A') <> 'D')
                 and (coalesce(name, '') = '' or k.KAL_NAME = name)
                 and (coalesce(mit_id, 0) <= 0 or exists (select 1 from ST_KALENDERSPALTE s where s.KSP_KAL_ID = k.KAL_ID and s.KSP_MIT_ID = mit_id))
                 and (coalesce(rau_id, 0) <= 0 or exists (select 1 from ST_KALENDERSPALTE s where s.KSP_KAL_ID = k.KAL_ID and s.KSP_RAU_ID = rau_id))
                 and (coalesce(ger_id, 0) <= 0 or exists (select 1 from ST_KALENDERSPALTE s where s.KSP_KAL_ID = k.KAL_ID and s.KSP_GER_ID = ger_id))
               order by coalesce(k.KAL_SYSTEM, false) desc, k.KAL_ORDNER, k.KAL_NAME, k.KAL_ID;
    return next c;
end $$;
