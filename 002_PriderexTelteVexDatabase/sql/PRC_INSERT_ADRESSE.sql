-- PRC_INSERT_ADRESSE (PostgreSQL, for the SQL Server stand-in): 014 XmlPatient inserts an active
-- address (the fields it is given, usually none) and links it with PRC_INSERT_PATIENT_ADRESSE;
-- returns the new ADR_ID negated.
drop function if exists PRC_INSERT_ADRESSE;
create function PRC_INSERT_ADRESSE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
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
declare
    v_id int;
begin
    insert into ST_ADRESSE (ADR_STATUS, ADR_ANREDEKURZ, ADR_ANREDELANG, ADR_NAME, ADR_ZUSATZ, ADR_STRASSE, ADR_LAND, ADR_PLZ,
        ADR_ORT, ADR_TELEFON, ADR_FIRMA, ADR_MOBIL, ADR_FAX, ADR_EMAIL, ADR_WEB, ADR_TEXT, ADR_ANM_ID, ADR_TIMESTAMP)
    values ('A', anredekurz, anredelang, name, zusatz, strasse, land, plz,
        ort, telefon, firma, mobil, fax, email, web, text, HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning ADR_ID into v_id;
    return -v_id;
end $$;
