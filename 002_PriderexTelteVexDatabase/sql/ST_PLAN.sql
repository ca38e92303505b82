-- Tabelle ST_PLAN (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_PLAN;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_PLAN';

create table if not exists ST_PLAN (
    PLA_ID serial primary key,
    PLA_GUID uuid,
    PLA_STATUS varchar(20),
    PLA_TYP int,
    PLA_WOCHENTAG int,
    PLA_BEGINN timestamp(3),
    PLA_ENDE timestamp(3),
    PLA_WERT int,
    PLA_MIT_ID int,
    PLA_MIT_KURZ varchar(255),
    PLA_RAU_ID int,
    PLA_RAU_KURZ varchar(255),
    PLA_GER_ID int,
    PLA_GER_KURZ varchar(255),
    PLA_PAT_ID int,
    PLA_ANM_ID int,
    PLA_TIMESTAMP timestamp(3) default localtimestamp
);
