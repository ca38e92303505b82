-- PRC_FILL_PATIENT (PostgreSQL, for the SQL Server stand-in): the patient list of 020 PatientGrid,
-- PatientTask and the patient combo boxes (AuftragDialog, TerminSearchDialog, TerminGrid, SerieGrid,
-- GruppeTerminSearchDialog), 014 XmlPatient, 006 and 007. Each row is the ST_PATIENT row with its
-- client (MAN_ID, MAN_IK, MAN_KURZ, MandantName, from ST_PATIENT_MANDANT), its number there (PMA_NUMMER,
-- and as IndexMember, else PAT_NUMMER), its first address (ADR_*) and DisplayMember "Nachname, Vorname
-- (dd.MM.yyyy)" (the birth date where there is one; 020 AuftragDialog.Validate reads it from there).
-- @unique gives one row per patient; otherwise, with @mandanten, one row per patient and client.
-- @gru_id keeps the patients of that group; deactivated patients (status D) only with @deleted.
drop function if exists PRC_FILL_PATIENT;
create function PRC_FILL_PATIENT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    "unique" boolean default true,
    gru_id int default null,
    mandanten boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_all boolean := not coalesce("unique", true) and coalesce(mandanten, false);
begin
    open c for
        select p.*, m.MAN_ID, m.MAN_IK, m.MAN_KURZ, m.MAN_NAME, m.MAN_NAME as MandantName, m.PMA_NUMMER,
               coalesce(m.PMA_NUMMER, p.PAT_NUMMER) as IndexMember,
               a.ADR_ID, a.ADR_ANREDEKURZ, a.ADR_ANREDELANG, a.ADR_NAME, a.ADR_ZUSATZ, a.ADR_STRASSE, a.ADR_LAND,
               a.ADR_PLZ, a.ADR_ORT, a.ADR_TELEFON, a.ADR_FIRMA, a.ADR_MOBIL, a.ADR_FAX, a.ADR_EMAIL, a.ADR_WEB, a.ADR_TEXT,
               concat_ws(' ', concat_ws(', ', p.PAT_NACHNAME, nullif(p.PAT_VORNAME, '')),
                         '(' || to_char(p.PAT_GEBURTSDATUM, 'DD.MM.YYYY') || ')') as DisplayMember
        from ST_PATIENT p
        left join lateral (select x.*, pm.PMA_NUMMER from ST_PATIENT_MANDANT pm join ST_MANDANT x on x.MAN_ID = pm.PMA_MAN_ID
                           where pm.PMA_PAT_ID = p.PAT_ID
                           order by pm.PMA_MAN_ID limit case when v_all then null else 1 end) m on true
        left join lateral (select d.* from ST_PATIENT_ADRESSE pa join ST_ADRESSE d on d.ADR_ID = pa.PAD_ADR_ID
                           where pa.PAD_PAT_ID = p.PAT_ID order by pa.PAD_FOLGE, pa.PAD_ID limit 1) a on true
        where (coalesce(deleted, false) or coalesce(p.PAT_STATUS, 'A') <> 'D')
          and (gru_id is null or exists (select 1 from ST_GRUPPE_PATIENT g where g.GRP_GRU_ID = gru_id and g.GRP_PAT_ID = p.PAT_ID))
        order by p.PAT_NACHNAME, p.PAT_VORNAME, p.PAT_ID;
    return next c;
end $$;
