-- Tabelle ST_SERIE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_SERIE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_SERIE';

create table if not exists ST_SERIE (
    SER_ID serial primary key,
    SER_GUID uuid,
    SER_TYP int,
    SER_ART varchar(50),
    SER_STATUS varchar(20),
    SER_KURZ varchar(255),
    SER_NAME varchar(255),
    SER_BETREFF varchar(255),
    SER_TEXT text,
    SER_MUSTER text,
    SER_STARTDATUM timestamp(3),
    SER_BEGINN timestamp(3),
    SER_ENDE timestamp(3),
    SER_MAXBEGINN timestamp(3),
    SER_DAUER int,
    SER_DAUERSCHRITT int,
    SER_SORT int,
    SER_ABGESETZT timestamp(3),
    SER_HAUSBESUCH boolean,
    SER_SMS int,
    SER_AUF_ID int,
    SER_AUF_NUMMER varchar(50),
    SER_PAT_ID int,
    SER_PAT_NAME varchar(255),
    SER_PAT_NACHNAME varchar(255),
    SER_PAT_VORNAME varchar(255),
    SER_PAT_GEBURTSDATUM timestamp(3),
    SER_PAT_GESCHLECHT varchar(1),
    SER_GRU_ID int,
    SER_GRU_NAME varchar(255),
    SER_GRU_MINIMUM int,
    SER_GRU_MAXIMUM int,
    SER_LEI_ID int,
    SER_LEI_KURZ varchar(255),
    SER_LEI_FARBE int,
    SER_LGR_ID int,
    SER_MIT_ID int,
    SER_RAU_ID int,
    SER_GER_ID int,
    SER_ANM_ID int,
    SER_TIMESTAMP timestamp(3) default localtimestamp
);
