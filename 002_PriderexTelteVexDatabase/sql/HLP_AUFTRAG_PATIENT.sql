-- Helper (PostgreSQL, for the SQL Server stand-in) for PRC_INSERT/UPDATE_AUFTRAG: copies the patient's
-- names and the tariff's short name into the prescription.
drop function if exists HLP_AUFTRAG_PATIENT;
create function HLP_AUFTRAG_PATIENT(p_auf_id int) returns int
language plpgsql as $$
begin
    update ST_AUFTRAG a set AUF_PAT_NACHNAME = p.PAT_NACHNAME, AUF_PAT_VORNAME = p.PAT_VORNAME,
        AUF_PAT_GEBURTSDATUM = p.PAT_GEBURTSDATUM, AUF_PAT_GESCHLECHT = p.PAT_GESCHLECHT
    from ST_PATIENT p where a.AUF_ID = p_auf_id and p.PAT_ID = a.AUF_PAT_ID;
    update ST_AUFTRAG a set AUF_TAR_KURZ = (select t.TAR_KURZ from ST_TARIF t where t.TAR_ID = a.AUF_TAR_ID),
        AUF_PRIVAT = coalesce((select t.TAR_PRIVAT from ST_TARIF t where t.TAR_ID = a.AUF_TAR_ID), false)
    where a.AUF_ID = p_auf_id;
    return 0;
end $$;
