-- Tabelle ST_MITARBEITER_URLAUB (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_MITARBEITER_URLAUB;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_MITARBEITER_URLAUB';

create table if not exists ST_MITARBEITER_URLAUB (
    MUR_ID serial primary key,
    MUR_MIT_ID int,
    MUR_JAHR int,
    MUR_ANZAHL numeric(9,2),
    MUR_REST numeric(9,2),
    MUR_VERFALL timestamp(3)
);
