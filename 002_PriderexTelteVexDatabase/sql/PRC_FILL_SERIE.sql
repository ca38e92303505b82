-- PRC_FILL_SERIE (PostgreSQL, for the SQL Server stand-in): 020 SerieGrid lists the series,
-- filtered by patient, group, staff, room, device (each optional), by running in @beginn..@ende
-- and by status; deleted ones (SER_STATUS GELOESCHT) only with @deleted. TAG names the weekdays of
-- the series' dates (the first seven, HLP_SERIE_DATEN); with @wochentage (the grid grouped by TAG)
-- there is one row per series and weekday. The grid's key is SER_ID;ID (ID: the weekday 1-7, or 0).
drop function if exists PRC_FILL_SERIE;
create function PRC_FILL_SERIE(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    pat_id int default null, gru_id int default null, mit_id int default null, rau_id int default null,
    ger_id int default null, beginn timestamp default null, ende timestamp default null,
    status varchar default null, wochentage boolean default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select s.*, coalesce(w.ID, 0) as ID, w.TAG from ST_SERIE s
    left join lateral (
        select case when coalesce(wochentage, false) then d.tag else 0 end as ID,
               string_agg((array['Montag', 'Dienstag', 'Mittwoch', 'Donnerstag', 'Freitag', 'Samstag', 'Sonntag'])[d.tag], ', ' order by d.tag) as TAG
        from (select distinct extract(isodow from x.BEGINN)::int as tag from HLP_SERIE_DATEN(s.SER_MUSTER) x where x.NR <= 7) d
        group by 1) w on true
    where (coalesce(deleted, false) or coalesce(s.SER_STATUS, '') <> 'GELOESCHT')
      and (nullif(pat_id, 0) is null or s.SER_PAT_ID = pat_id)
      and (nullif(gru_id, 0) is null or s.SER_GRU_ID = gru_id)
      and (nullif(mit_id, 0) is null or s.SER_MIT_ID = mit_id)
      and (nullif(rau_id, 0) is null or s.SER_RAU_ID = rau_id)
      and (nullif(ger_id, 0) is null or s.SER_GER_ID = ger_id)
      and (ende is null or s.SER_BEGINN < ende)
      and (beginn is null or s.SER_ENDE is null or s.SER_ENDE >= beginn)
      and (nullif(status, '') is null or s.SER_STATUS = status)
    order by s.SER_BEGINN, s.SER_ID;
    return next c;
end $$;
