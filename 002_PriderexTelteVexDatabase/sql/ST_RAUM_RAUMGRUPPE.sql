-- Tabelle ST_RAUM_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_RAUM_RAUMGRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_RAUM_RAUMGRUPPE';

create table if not exists ST_RAUM_RAUMGRUPPE (
    RRG_ID serial primary key,
    RRG_RAU_ID int,
    RRG_RGR_ID int
);
