-- PRC_FILL_KALENDERSPALTE_TERMIN (PostgreSQL, for the SQL Server stand-in): 020
-- TerminWahrnehmenDialog lists the appointments of day @datum of calendar column @ksp_id (its
-- staff, room or device) with status @status (all when empty), not deleted; TER_DATUM is the day.
drop function if exists PRC_FILL_KALENDERSPALTE_TERMIN;
create function PRC_FILL_KALENDERSPALTE_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, ksp_id int default null,
    datum timestamp default null, status varchar default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select t.*, date_trunc('day', t.TER_BEGINN) as TER_DATUM from ST_TERMIN t
    join ST_KALENDERSPALTE k on k.KSP_ID = ksp_id
         and (k.KSP_MIT_ID = t.TER_MIT_ID or k.KSP_RAU_ID = t.TER_RAU_ID or k.KSP_GER_ID = t.TER_GER_ID)
    where coalesce(t.TER_DELETED, 0) <> 1
      and t.TER_BEGINN >= date_trunc('day', datum) and t.TER_BEGINN < date_trunc('day', datum) + interval '1 day'
      and (nullif(status, '') is null or t.TER_STATUS = status)
    order by t.TER_BEGINN, t.TER_ID;
    return next c;
end $$;
