-- PRC_FILL_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 TerminGrid lists appointments
-- filtered by patient, group, staff, room, device (each optional), time span and status, without
-- deleted ones unless @deleted; @limit caps the number of rows (0 or empty: all). TER_DATUM is the
-- appointment's day (the list's Tag and Datum columns and its export).
drop function if exists PRC_FILL_TERMIN;
create function PRC_FILL_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    pat_id int default null, gru_id int default null, mit_id int default null, rau_id int default null,
    ger_id int default null, beginn timestamp default null, ende timestamp default null,
    status varchar default null, "limit" int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select t.*, date_trunc('day', t.TER_BEGINN) as TER_DATUM from ST_TERMIN t
    where (coalesce(deleted, false) or coalesce(t.TER_DELETED, 0) <> 1)
      and (nullif(pat_id, 0) is null or t.TER_PAT_ID = pat_id)
      and (nullif(gru_id, 0) is null or t.TER_GRU_ID = gru_id)
      and (nullif(mit_id, 0) is null or t.TER_MIT_ID = mit_id)
      and (nullif(rau_id, 0) is null or t.TER_RAU_ID = rau_id)
      and (nullif(ger_id, 0) is null or t.TER_GER_ID = ger_id)
      and (beginn is null or t.TER_BEGINN >= beginn)
      and (ende is null or t.TER_BEGINN < ende)
      and (nullif(status, '') is null or t.TER_STATUS = status)
    order by t.TER_BEGINN, t.TER_ID
    limit nullif("limit", 0);
    return next c;
end $$;
