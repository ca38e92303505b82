-- Helper (PostgreSQL, for the SQL Server stand-in) for PRC_INSERT/UPDATE_PATIENT: fills the names a
-- patient row carries for the grids (PAT_NAME "Nachname, Vorname", PAT_KAT_NAME, PAT_TAR_KURZ).
drop function if exists HLP_PATIENT_NAMEN;
create function HLP_PATIENT_NAMEN(p_pat_id int) returns int
language plpgsql as $$
begin
    update ST_PATIENT p set
        PAT_NAME = coalesce(p.PAT_NACHNAME, '') || case when coalesce(p.PAT_VORNAME, '') <> '' then ', ' || p.PAT_VORNAME else '' end,
        PAT_KAT_NAME = (select k.KAT_NAME from ST_KATEGORIE k where k.KAT_ID = p.PAT_KAT_ID),
        PAT_TAR_KURZ = (select t.TAR_KURZ from ST_TARIF t where t.TAR_ID = p.PAT_TAR_ID)
    where p.PAT_ID = p_pat_id;
    return 0;
end $$;
