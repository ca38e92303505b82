-- Tabelle ST_LEISTUNG_RAUM (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_LEISTUNG_RAUM;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_LEISTUNG_RAUM';

create table if not exists ST_LEISTUNG_RAUM (
    LRA_ID serial primary key,
    LRA_LEI_ID int,
    LRA_LEI_KURZ varchar(255),
    LRA_RAU_ID int,
    LRA_RAU_KURZ varchar(255),
    LRA_PRIO int,
    LRA_RANDOM boolean,
    LRA_MIT_KURZ varchar(255),
    LRA_GER_KURZ varchar(255)
);
