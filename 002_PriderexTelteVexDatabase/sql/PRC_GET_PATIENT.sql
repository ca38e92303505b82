-- PRC_GET_PATIENT (PostgreSQL, for the SQL Server stand-in): 014 XmlPatient and 002 DbPatient find a
-- patient by @nachname, @vorname and @geburtsdatum (case-insensitive names, the day of the birth
-- date). Active patients only, unless @deleted (then the deactivated ones come too; the caller
-- reads PAT_STATUS).
drop function if exists PRC_GET_PATIENT;
create function PRC_GET_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    nachname varchar default null,
    vorname varchar default null,
    geburtsdatum timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    -- With the patient's first address (ADR_*), which DbPatient.UpdateCard writes the card's into.
    open c for select p.*, a.* from ST_PATIENT p
               left join lateral (select x.* from ST_PATIENT_ADRESSE pa join ST_ADRESSE x on x.ADR_ID = pa.PAD_ADR_ID
                                  where pa.PAD_PAT_ID = p.PAT_ID order by pa.PAD_FOLGE, pa.PAD_ID limit 1) a on true
               where upper(coalesce(p.PAT_NACHNAME, '')) = upper(coalesce(nachname, ''))
                 and upper(coalesce(p.PAT_VORNAME, '')) = upper(coalesce(vorname, ''))
                 and date_trunc('day', p.PAT_GEBURTSDATUM) is not distinct from date_trunc('day', geburtsdatum)
                 and (coalesce(deleted, false) or coalesce(p.PAT_STATUS, 'A') <> 'D')
               order by case when coalesce(p.PAT_STATUS, 'A') <> 'D' then 0 else 1 end, p.PAT_ID;
    return next c;
end $$;
