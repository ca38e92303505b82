-- PRC_FILL_KALENDER_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm loads the
-- appointments that the columns of calendar @kal_id show around @datum, each once: those of a
-- column's staff, room or device on the column's date (KSP_WOCHENTAG 0: @datum, else that weekday
-- of @datum's week, Monday first), without deleted ones; with @pat_id only that patient's, and
-- without a calendar the patient's week. The order's copayment and blank-form columns go with
-- each row (CalendarCell).
drop function if exists PRC_FILL_KALENDER_TERMIN;
create function PRC_FILL_KALENDER_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, kal_id int default null,
    pat_id int default null, datum timestamp default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_tag timestamp := date_trunc('day', coalesce(datum, localtimestamp));
    v_montag timestamp := date_trunc('week', coalesce(datum, localtimestamp));
begin
    open c for
    select t.*, a.AUF_VORANSCHLAG, a.AUF_ZUZ_STATUS, a.AUF_BLANKO, a.AUF_BLANKO_GELB, a.AUF_BLANKO_ROT
    from ST_TERMIN t
    left join ST_AUFTRAG a on a.AUF_ID = t.TER_AUF_ID
    where coalesce(t.TER_DELETED, 0) <> 1
      and (nullif(pat_id, 0) is null or t.TER_PAT_ID = pat_id)
      and (case when nullif(kal_id, 0) is null
                then nullif(pat_id, 0) is not null and t.TER_BEGINN >= v_montag and t.TER_BEGINN < v_montag + interval '7 days'
                else exists (select 1 from ST_KALENDERSPALTE k
                             where k.KSP_KAL_ID = kal_id
                               and (k.KSP_MIT_ID = t.TER_MIT_ID or k.KSP_RAU_ID = t.TER_RAU_ID or k.KSP_GER_ID = t.TER_GER_ID)
                               and date_trunc('day', t.TER_BEGINN) = case when coalesce(k.KSP_WOCHENTAG, 0) = 0 then v_tag
                                                                          else v_montag + make_interval(days => k.KSP_WOCHENTAG - 1) end) end)
    order by t.TER_BEGINN, t.TER_ID;
    return next c;
end $$;
