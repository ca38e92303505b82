-- UDF_CHECK_JOIN_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog asks before
-- joining two patients: the number of clients (ST_PATIENT_MANDANT) that only one of them has; 0
-- means they may be joined.
drop function if exists UDF_CHECK_JOIN_PATIENT;
create function UDF_CHECK_JOIN_PATIENT(p_pat_id int, p_dublette_id int) returns int
language sql stable as $$
    select count(*)::int from (
        (select pm.PMA_MAN_ID from ST_PATIENT_MANDANT pm where pm.PMA_PAT_ID = p_pat_id
         except select pm.PMA_MAN_ID from ST_PATIENT_MANDANT pm where pm.PMA_PAT_ID = p_dublette_id)
        union all
        (select pm.PMA_MAN_ID from ST_PATIENT_MANDANT pm where pm.PMA_PAT_ID = p_dublette_id
         except select pm.PMA_MAN_ID from ST_PATIENT_MANDANT pm where pm.PMA_PAT_ID = p_pat_id)) x;
$$;
