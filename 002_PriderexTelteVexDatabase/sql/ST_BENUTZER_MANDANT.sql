-- Tabelle ST_BENUTZER_MANDANT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_BENUTZER_MANDANT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_BENUTZER_MANDANT';

create table if not exists ST_BENUTZER_MANDANT (
    BMA_ID serial primary key,
    BMA_BEN_ID int,
    BMA_MAN_ID int
);
