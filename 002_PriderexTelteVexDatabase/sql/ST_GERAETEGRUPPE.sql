-- Tabelle ST_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_GERAETEGRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_GERAETEGRUPPE';

create table if not exists ST_GERAETEGRUPPE (
    GGR_ID serial primary key,
    GGR_KURZ varchar(255),
    GGR_NAME varchar(255),
    GGR_TEXT text,
    GGR_STATUS varchar(20),
    GGR_ANM_ID int,
    GGR_TIMESTAMP timestamp(3) default localtimestamp
);
