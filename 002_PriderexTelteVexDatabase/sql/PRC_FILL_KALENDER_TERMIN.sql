-- PRC_FILL_KALENDER_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm loads the
-- appointments of day @datum for the columns of calendar @kal_id (staff, room or device of each
-- ST_KALENDERSPALTE row, KSP_ID telling the column), without deleted ones; with @pat_id only
-- that patient's. The order's copayment and blank-form columns go with each row (CalendarCell).
drop function if exists PRC_FILL_KALENDER_TERMIN;
create function PRC_FILL_KALENDER_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, kal_id int default null,
    pat_id int default null, datum timestamp default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select distinct on (t.TER_ID, k.KSP_ID) t.*, k.KSP_ID, k.KSP_KAL_ID,
           a.AUF_VORANSCHLAG, a.AUF_ZUZ_STATUS, a.AUF_BLANKO, a.AUF_BLANKO_GELB, a.AUF_BLANKO_ROT
    from ST_TERMIN t
    left join ST_AUFTRAG a on a.AUF_ID = t.TER_AUF_ID
    join ST_KALENDERSPALTE k on k.KSP_KAL_ID = kal_id
         and (k.KSP_MIT_ID = t.TER_MIT_ID or k.KSP_RAU_ID = t.TER_RAU_ID or k.KSP_GER_ID = t.TER_GER_ID)
    where coalesce(t.TER_DELETED, 0) <> 1
      and t.TER_BEGINN >= date_trunc('day', datum) and t.TER_BEGINN < date_trunc('day', datum) + interval '1 day'
      and (nullif(pat_id, 0) is null or t.TER_PAT_ID = pat_id)
    order by t.TER_ID, k.KSP_ID;
    return next c;
end $$;
