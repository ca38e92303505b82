-- Tabelle ST_PLZ (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_PLZ;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_PLZ';

create table if not exists ST_PLZ (
    PLZ_ID serial primary key,
    PLZ_LAND varchar(255),
    PLZ_PLZ varchar(255),
    PLZ_ORT varchar(255)
);
