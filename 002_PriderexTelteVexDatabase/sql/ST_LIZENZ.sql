-- Tabelle ST_LIZENZ (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_LIZENZ;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_LIZENZ';

create table if not exists ST_LIZENZ (
    LIZ_ID serial primary key,
    LIZ_KURZ varchar(255),
    LIZ_NAME varchar(255),
    LIZ_LIZENZCODE varchar(255),
    LIZ_JAHR int,
    LIZ_MONAT int,
    LIZ_RESSOURCEN int,
    LIZ_BENUTZER int,
    LIZ_TEXT text
);
