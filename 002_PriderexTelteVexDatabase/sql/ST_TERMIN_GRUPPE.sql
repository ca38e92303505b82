-- Tabelle ST_TERMIN_GRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TERMIN_GRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TERMIN_GRUPPE';

create table if not exists ST_TERMIN_GRUPPE (
    TER_ID int,
    TER_MAN_ID int,
    TER_STATUS varchar(20),
    TER_BEGINN timestamp(3),
    TER_ENDE timestamp(3),
    TER_GRU_ID int,
    TER_GRU_NAME varchar(255),
    TER_AUF_ID int,
    TER_PAT_ID int,
    TER_PAT_NACHNAME varchar(255),
    TER_PAT_VORNAME varchar(255),
    TER_PAT_GEBURTSDATUM timestamp(3),
    TER_PAT_GESCHLECHT varchar(1),
    TER_LEI_ID int,
    TER_LEI_KURZ varchar(255),
    TER_MIT_ID int,
    TER_MIT_KURZ varchar(255),
    TER_RAU_ID int,
    TER_RAU_KURZ varchar(255),
    TER_GER_ID int,
    TER_GER_KURZ varchar(255),
    TER_SMS int,
    TER_DELETED int,
    TER_ANM_ID int,
    TER_TIMESTAMP timestamp(3) default localtimestamp,
    Modified int,
    TER_AUF_NUMMER varchar(50),
    TER_AUF_ANZAHL int,
    TER_AUF_COUNT int,
    TER_NUMMER int
);
