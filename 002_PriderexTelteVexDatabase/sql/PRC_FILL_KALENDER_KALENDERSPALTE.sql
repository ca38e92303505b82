-- PRC_FILL_KALENDER_KALENDERSPALTE (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm.OnFill
-- gets the columns to show around @datum: for the calendar @kal_id its columns in order, each with
-- the date it shows (KSP_DATUM: @datum for weekday 0, else that weekday of @datum's week, Monday
-- first), the weekday of that date (KSP_WOCHENTAG, 1 = Monday: the calendar matches the plan rows by
-- it) and its resource's takt, start and 5-in-2 setting; for the patient @pat_id one column per
-- weekday of that week, without resource.
drop function if exists PRC_FILL_KALENDER_KALENDERSPALTE;
create function PRC_FILL_KALENDER_KALENDERSPALTE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kal_id int default null,
    pat_id int default null,
    datum timestamp default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_tag timestamp := date_trunc('day', coalesce(datum, localtimestamp));
    v_montag timestamp := date_trunc('day', coalesce(datum, localtimestamp)) - make_interval(days => extract(isodow from coalesce(datum, localtimestamp))::int - 1);
begin
    if coalesce(kal_id, 0) > 0 then
        open c for select s.KSP_ID, s.KSP_KAL_ID, s.KSP_KAL_NAME, s.KSP_MIT_ID, s.KSP_RAU_ID, s.KSP_GER_ID, s.KSP_LEI_ID, s.KSP_LEI_KURZ,
                          coalesce(m.MIT_KURZ, r.RAU_KURZ, g.GER_KURZ, s.KSP_KURZ) as KSP_KURZ,
                          coalesce(m.MIT_NAME, r.RAU_NAME, g.GER_NAME, s.KSP_NAME) as KSP_NAME,
                          coalesce(m.MIT_TAKT, r.RAU_TAKT, g.GER_TAKT, s.KSP_TAKT, 15) as KSP_TAKT,
                          coalesce(m.MIT_BEGINN, r.RAU_BEGINN, g.GER_BEGINN, s.KSP_BEGINN) as KSP_BEGINN,
                          case when coalesce(s.KSP_WOCHENTAG, 0) = 0 then v_tag else v_montag + make_interval(days => s.KSP_WOCHENTAG - 1) end as KSP_DATUM,
                          coalesce(m.MIT_5IN2, r.RAU_5IN2, g.GER_5IN2, s.KSP_5IN2, false) as KSP_5IN2,
                          extract(isodow from case when coalesce(s.KSP_WOCHENTAG, 0) = 0 then v_tag else v_montag + make_interval(days => s.KSP_WOCHENTAG - 1) end)::int as KSP_WOCHENTAG,
                          s.KSP_TEXT, s.KSP_FOLGE
                   from ST_KALENDERSPALTE s
                   left join ST_MITARBEITER m on m.MIT_ID = s.KSP_MIT_ID
                   left join ST_RAUM r on r.RAU_ID = s.KSP_RAU_ID
                   left join ST_GERAET g on g.GER_ID = s.KSP_GER_ID
                   where s.KSP_KAL_ID = kal_id
                     and coalesce(m.MIT_STATUS, r.RAU_STATUS, g.GER_STATUS, 'A') <> 'D'
                   order by s.KSP_FOLGE, s.KSP_ID;
    else
        open c for select -w as KSP_ID, null::int as KSP_KAL_ID, null::varchar as KSP_KAL_NAME, null::int as KSP_MIT_ID,
                          null::int as KSP_RAU_ID, null::int as KSP_GER_ID, null::int as KSP_LEI_ID, null::varchar as KSP_LEI_KURZ,
                          to_char(v_montag + make_interval(days => w - 1), 'DD.MM.') as KSP_KURZ,
                          to_char(v_montag + make_interval(days => w - 1), 'DD.MM.YYYY') as KSP_NAME,
                          15 as KSP_TAKT, null::timestamp as KSP_BEGINN, v_montag + make_interval(days => w - 1) as KSP_DATUM,
                          false as KSP_5IN2, w as KSP_WOCHENTAG, null::text as KSP_TEXT, w as KSP_FOLGE
                   from generate_series(1, 7) w
                   where pat_id is not null
                   order by w;
    end if;
    return next c;
end $$;
