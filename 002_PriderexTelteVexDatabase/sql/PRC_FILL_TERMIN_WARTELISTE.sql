-- PRC_FILL_TERMIN_WARTELISTE (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog,
-- AuftragDialog, TerminGrid read the waiting list of group appointment @ter_id in its order, with
-- the patient's name (PAT_NAME), phone (ADR_TELEFON) and mobile (TER_MOBIL).
drop function if exists PRC_FILL_TERMIN_WARTELISTE;
create function PRC_FILL_TERMIN_WARTELISTE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null)
returns table (TER_ID int, TER_PAT_ID int, TER_GRU_ID int, TER_MAN_ID int, TER_FOLGE int, PAT_NAME varchar,
               ADR_TELEFON varchar, TER_MOBIL varchar, TER_SMSDATUM timestamp)
language sql stable as $$
    select w.TER_ID, w.TER_PAT_ID, w.TER_GRU_ID, w.TER_MAN_ID, w.TER_FOLGE,
        coalesce(p.PAT_NAME, trim(coalesce(p.PAT_NACHNAME, '') || ', ' || coalesce(p.PAT_VORNAME, ''), ', '))::varchar,
        p.PAT_TELEFON::varchar, p.PAT_MOBIL::varchar, w.TER_SMSDATUM::timestamp
    from ST_TERMIN_WARTELISTE w left join ST_PATIENT p on p.PAT_ID = w.TER_PAT_ID
    where w.TER_ID = ter_id
    order by w.TER_FOLGE, w.TER_TIMESTAMP
$$;
