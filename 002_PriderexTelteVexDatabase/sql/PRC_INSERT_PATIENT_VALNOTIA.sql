-- PRC_INSERT_PATIENT_VALNOTIA (PostgreSQL, for the SQL Server stand-in): 020 PatientValnotiaDialog makes
-- the booking row (ST_PATIENT_VALNOTIA) of the patient @pat_id, once; returns its id negated.
drop function if exists PRC_INSERT_PATIENT_VALNOTIA;
create function PRC_INSERT_PATIENT_VALNOTIA(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    pat_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int := (select min(v.PJI_ID) from ST_PATIENT_VALNOTIA v where v.PJI_PAT_ID = pat_id);
begin
    if v_id is null then
        insert into ST_PATIENT_VALNOTIA (PJI_PAT_ID, PJI_DATUM) values (pat_id, date_trunc('day', localtimestamp))
        returning PJI_ID into v_id;
    end if;
    return -v_id;
end $$;
