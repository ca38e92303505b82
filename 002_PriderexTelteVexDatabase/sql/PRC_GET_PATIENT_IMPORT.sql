-- PRC_GET_PATIENT_IMPORT (PostgreSQL, for the SQL Server stand-in): 002 DbImport looks up an imported
-- patient by @nachname, @vorname and @geburtsdatum and reads PAT_ID of the first row.
drop function if exists PRC_GET_PATIENT_IMPORT;
create function PRC_GET_PATIENT_IMPORT(
    nachname varchar default null,
    vorname varchar default null,
    geburtsdatum timestamp default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_PATIENT p
               where upper(coalesce(p.PAT_NACHNAME, '')) = upper(coalesce(nachname, ''))
                 and upper(coalesce(p.PAT_VORNAME, '')) = upper(coalesce(vorname, ''))
                 and date_trunc('day', p.PAT_GEBURTSDATUM) is not distinct from date_trunc('day', geburtsdatum)
                 and coalesce(p.PAT_STATUS, 'A') <> 'D'
               order by p.PAT_ID;
    return next c;
end $$;
