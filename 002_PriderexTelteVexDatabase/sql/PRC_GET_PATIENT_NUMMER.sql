-- PRC_GET_PATIENT_NUMMER (PostgreSQL, for the SQL Server stand-in): 014 XmlPatient finds a patient by
-- @nummer (PAT_NUMMER, or the client number PMA_NUMMER) when the key has no name.
drop function if exists PRC_GET_PATIENT_NUMMER;
create function PRC_GET_PATIENT_NUMMER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    nummer varchar default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_PATIENT p
               where coalesce(p.PAT_STATUS, 'A') <> 'D'
                 and (p.PAT_NUMMER::text = nummer
                      or exists (select 1 from ST_PATIENT_MANDANT pm where pm.PMA_PAT_ID = p.PAT_ID and pm.PMA_NUMMER::text = nummer))
               order by p.PAT_ID;
    return next c;
end $$;
