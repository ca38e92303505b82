-- Tabelle ST_GERAET_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_GERAET_GERAETEGRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_GERAET_GERAETEGRUPPE';

create table if not exists ST_GERAET_GERAETEGRUPPE (
    GGG_ID serial primary key,
    GGG_GER_ID int,
    GGG_GGR_ID int
);
