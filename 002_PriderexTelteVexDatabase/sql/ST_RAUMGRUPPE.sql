-- Tabelle ST_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_RAUMGRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_RAUMGRUPPE';

create table if not exists ST_RAUMGRUPPE (
    RGR_ID serial primary key,
    RGR_KURZ varchar(255),
    RGR_NAME varchar(255),
    RGR_TEXT text,
    RGR_STATUS varchar(20),
    RGR_ANM_ID int,
    RGR_TIMESTAMP timestamp(3) default localtimestamp
);
