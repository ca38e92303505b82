-- Tabelle ST_PATIENT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_PATIENT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_PATIENT';

create table if not exists ST_PATIENT (
    PAT_ID serial primary key,
    PAT_GUID uuid,
    PAT_NUMMER varchar(20),
    PAT_NR int default 0,
    PAT_NAME varchar(255),
    PAT_NACHNAME varchar(255),
    PAT_VORNAME varchar(255),
    PAT_FAMILIENNAME varchar(255),
    PAT_GEBURTSDATUM timestamp(3),
    PAT_GESCHLECHT varchar(1),
    PAT_TITEL varchar(255),
    PAT_NAMENSZUSATZ varchar(255),
    PAT_ZUSATZ varchar(255),
    PAT_FIRMA varchar(255),
    PAT_KAT_ID int,
    PAT_KAT_NAME varchar(255),
    PAT_TELEFON varchar(255),
    PAT_MOBIL varchar(255),
    PAT_EMAIL varchar(255),
    PAT_TAR_ID int,
    PAT_TAR_KURZ varchar(255),
    PAT_VNUMMER varchar(255),
    PAT_VSTATUS varchar(255),
    PAT_KAS_IK varchar(255),
    PAT_KAS_NAME varchar(255),
    PAT_SMSEINZEL boolean,
    PAT_SMSGRUPPE boolean,
    PAT_TEXT text,
    PAT_STATUS varchar(20),
    PAT_ANONYM boolean,
    PAT_DUP_ID int,
    PAT_ANM_ID int,
    PAT_TIMESTAMP timestamp(3) default localtimestamp,
    ContactId int,
    Modified int
);
