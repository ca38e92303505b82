-- Tabelle ST_GRUPPE_PATIENT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_GRUPPE_PATIENT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_GRUPPE_PATIENT';

create table if not exists ST_GRUPPE_PATIENT (
    GRP_ID serial primary key,
    GRP_GRU_ID int,
    GRP_MAN_ID int,
    GRP_PAT_ID int,
    GRP_PAT_NACHNAME varchar(255),
    GRP_PAT_VORNAME varchar(255),
    GRP_PAT_GEBURTSDATUM timestamp(3),
    GRP_PAT_GESCHLECHT varchar(1),
    GRP_ANZAHL int,
    GRP_BEGINN timestamp(3),
    GRP_ENDE timestamp(3)
);
