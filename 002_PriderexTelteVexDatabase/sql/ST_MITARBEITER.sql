-- Tabelle ST_MITARBEITER (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_MITARBEITER;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_MITARBEITER';

create table if not exists ST_MITARBEITER (
    MIT_ID serial primary key,
    MIT_GUID uuid,
    MIT_KURZ varchar(255),
    MIT_NAME varchar(255),
    MIT_NACHNAME varchar(255),
    MIT_VORNAME varchar(255),
    MIT_TITEL varchar(255),
    MIT_NAMENSZUSATZ varchar(255),
    MIT_GEBURTSDATUM timestamp(3),
    MIT_GESCHLECHT varchar(1),
    MIT_TEXT text,
    MIT_TAKT int,
    MIT_BEGINN timestamp(3),
    MIT_5IN2 boolean,
    MIT_HAUSBESUCH boolean,
    MIT_VALID timestamp(3),
    MIT_RAU_ID int,
    MIT_ADR_ID int,
    MIT_STATUS varchar(20),
    MIT_ANM_ID int,
    MIT_TIMESTAMP timestamp(3) default localtimestamp,
    ResourceId int,
    ResourceShortName varchar(255),
    ResourceName varchar(255),
    Modified int
);
