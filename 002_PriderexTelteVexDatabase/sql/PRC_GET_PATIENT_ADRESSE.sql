-- PRC_GET_PATIENT_ADRESSE (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog, 014 XmlPatient
-- and 002 DbPatient read the address of the patient @pat_id (ADR_* with PAD_FOLGE, first one first).
-- A patient without one gets an empty address here, as the dialog expects after inserting.
drop function if exists PRC_GET_PATIENT_ADRESSE;
create function PRC_GET_PATIENT_ADRESSE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    pat_id int default null) returns table(c refcursor, retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_adr_id int;
begin
    if exists (select 1 from ST_PATIENT p where p.PAT_ID = pat_id)
       and not exists (select 1 from ST_PATIENT_ADRESSE pa where pa.PAD_PAT_ID = pat_id) then
        v_adr_id := -PRC_INSERT_ADRESSE(ben_kurz => ben_kurz, anm_zeit => anm_zeit);
        perform PRC_INSERT_PATIENT_ADRESSE(ben_kurz => ben_kurz, anm_zeit => anm_zeit, pat_id => pat_id, adr_id => v_adr_id, folge => 1);
    end if;
    open c for select a.*, pa.PAD_ID, pa.PAD_PAT_ID, pa.PAD_FOLGE
               from ST_PATIENT_ADRESSE pa join ST_ADRESSE a on a.ADR_ID = pa.PAD_ADR_ID
               where pa.PAD_PAT_ID = pat_id
               order by pa.PAD_FOLGE, pa.PAD_ID;
    -- The return value is the first address's id, negated (DbPatient.InsertCard).
    return query select c, -(select pa.PAD_ADR_ID from ST_PATIENT_ADRESSE pa where pa.PAD_PAT_ID = pat_id order by pa.PAD_FOLGE, pa.PAD_ID limit 1);
end $$;
