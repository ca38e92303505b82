-- Tabelle ST_TERMIN_KONFLIKT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TERMIN_KONFLIKT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TERMIN_KONFLIKT';

create table if not exists ST_TERMIN_KONFLIKT (
    TFE_ID serial primary key,
    TER_ID int,
    TFE_FEH_ID int,
    TFE_TEXT text,
    TFE_TIMESTAMP timestamp(3) default localtimestamp
);
