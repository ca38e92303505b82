-- Tabelle ST_ADRESSE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_ADRESSE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_ADRESSE';

create table if not exists ST_ADRESSE (
    ADR_ID serial primary key,
    ADR_STATUS varchar(20),
    ADR_ANREDEKURZ varchar(255),
    ADR_ANREDELANG varchar(255),
    ADR_NAME varchar(255),
    ADR_ZUSATZ varchar(255),
    ADR_STRASSE varchar(255),
    ADR_LAND varchar(255),
    ADR_PLZ varchar(255),
    ADR_ORT varchar(255),
    ADR_TELEFON varchar(255),
    ADR_FIRMA varchar(255),
    ADR_MOBIL varchar(255),
    ADR_FAX varchar(255),
    ADR_EMAIL varchar(255),
    ADR_WEB varchar(255),
    ADR_TEXT text,
    ADR_ANM_ID int,
    ADR_TIMESTAMP timestamp(3) default localtimestamp,
    AddressId int,
    PrivatePhoneId int,
    WorkPhoneId int,
    MobilePhoneId int,
    FaxPhoneId int,
    PrivateMailId int
);
