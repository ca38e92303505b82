-- PRC_UPDATE_ADRESSE (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog and
-- MitarbeiterDialog, 014 XmlPatient and 002 DbPatient write the address @id.
drop function if exists PRC_UPDATE_ADRESSE;
create function PRC_UPDATE_ADRESSE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    anredekurz varchar default null,
    anredelang varchar default null,
    name varchar default null,
    zusatz varchar default null,
    strasse varchar default null,
    land varchar default null,
    plz varchar default null,
    ort varchar default null,
    telefon varchar default null,
    firma varchar default null,
    mobil varchar default null,
    fax varchar default null,
    email varchar default null,
    web varchar default null,
    text varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_ADRESSE a set ADR_ANREDEKURZ = anredekurz, ADR_ANREDELANG = anredelang, ADR_NAME = name, ADR_ZUSATZ = zusatz,
        ADR_STRASSE = strasse, ADR_LAND = land, ADR_PLZ = plz, ADR_ORT = ort, ADR_TELEFON = telefon, ADR_FIRMA = firma,
        ADR_MOBIL = mobil, ADR_FAX = fax, ADR_EMAIL = email, ADR_WEB = web, ADR_TEXT = text,
        ADR_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), ADR_TIMESTAMP = localtimestamp
    where a.ADR_ID = id;
    update ST_PATIENT p set PAT_MOBIL = mobil, PAT_EMAIL = email, Modified = 1
    where p.PAT_ID in (select pa.PAD_PAT_ID from ST_PATIENT_ADRESSE pa where pa.PAD_ADR_ID = id);
    return 0;
end $$;
