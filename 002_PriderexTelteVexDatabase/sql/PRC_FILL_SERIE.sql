-- PRC_FILL_SERIE (PostgreSQL, for the SQL Server stand-in): 020 SerieGrid lists the series,
-- filtered by patient, group, staff, room, device (each optional), by running in @beginn..@ende
-- and by status; deleted ones (SER_STATUS GELOESCHT) only with @deleted. @wochentage as passed.
drop function if exists PRC_FILL_SERIE;
create function PRC_FILL_SERIE(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    pat_id int default null, gru_id int default null, mit_id int default null, rau_id int default null,
    ger_id int default null, beginn timestamp default null, ende timestamp default null,
    status varchar default null, wochentage boolean default null)
returns setof ST_SERIE
language sql stable as $$
    select * from ST_SERIE s
    where (coalesce(deleted, false) or coalesce(s.SER_STATUS, '') <> 'GELOESCHT')
      and (nullif(pat_id, 0) is null or s.SER_PAT_ID = pat_id)
      and (nullif(gru_id, 0) is null or s.SER_GRU_ID = gru_id)
      and (nullif(mit_id, 0) is null or s.SER_MIT_ID = mit_id)
      and (nullif(rau_id, 0) is null or s.SER_RAU_ID = rau_id)
      and (nullif(ger_id, 0) is null or s.SER_GER_ID = ger_id)
      and (ende is null or s.SER_BEGINN < ende)
      and (beginn is null or s.SER_ENDE is null or s.SER_ENDE >= beginn)
      and (nullif(status, '') is null or s.SER_STATUS = status)
    order by s.SER_BEGINN, s.SER_ID
$$;
