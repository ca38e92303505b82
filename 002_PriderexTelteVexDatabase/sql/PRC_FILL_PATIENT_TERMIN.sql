-- PRC_FILL_PATIENT_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 TerminPrint2Dialog
-- prints the appointments of patient @pat_id from @beginn on with status @status (all when
-- empty), not deleted.
drop function if exists PRC_FILL_PATIENT_TERMIN;
create function PRC_FILL_PATIENT_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, pat_id int default null,
    beginn timestamp default null, status varchar default null)
returns setof ST_TERMIN
language sql stable as $$
    select * from ST_TERMIN t
    where t.TER_PAT_ID = pat_id and coalesce(t.TER_DELETED, 0) <> 1
      and (beginn is null or t.TER_BEGINN >= beginn)
      and (nullif(status, '') is null or t.TER_STATUS = status)
    order by t.TER_BEGINN, t.TER_ID
$$;
