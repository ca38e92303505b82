-- Tabelle ST_TERMIN_INIT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TERMIN_INIT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TERMIN_INIT';

create table if not exists ST_TERMIN_INIT (
    TER_KEY int,
    TER_BEGINN timestamp(3),
    TER_ENDE timestamp(3),
    TER_MIT_ID int,
    TER_RAU_ID int,
    TER_GER_ID int,
    TER_FREI int
);
