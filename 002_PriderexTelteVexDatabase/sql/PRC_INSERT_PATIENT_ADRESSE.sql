-- PRC_INSERT_PATIENT_ADRESSE (PostgreSQL, for the SQL Server stand-in): 014 XmlPatient links the
-- address @adr_id to the patient @pat_id at position @folge; returns the link's id negated.
drop function if exists PRC_INSERT_PATIENT_ADRESSE;
create function PRC_INSERT_PATIENT_ADRESSE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    pat_id int default null,
    adr_id int default null,
    folge int default 1) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_PATIENT_ADRESSE (PAD_PAT_ID, PAD_PAT_NAME, PAD_ADR_ID, PAD_FOLGE)
    values (pat_id, (select p.PAT_NAME from ST_PATIENT p where p.PAT_ID = pat_id), adr_id, coalesce(folge, 1))
    returning PAD_ID into v_id;
    return -v_id;
end $$;
