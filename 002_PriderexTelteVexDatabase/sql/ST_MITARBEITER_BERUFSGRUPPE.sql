-- Tabelle ST_MITARBEITER_BERUFSGRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_MITARBEITER_BERUFSGRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_MITARBEITER_BERUFSGRUPPE';

create table if not exists ST_MITARBEITER_BERUFSGRUPPE (
    MBE_ID serial primary key,
    MBE_MIT_ID int,
    MBE_BER_ID int
);
