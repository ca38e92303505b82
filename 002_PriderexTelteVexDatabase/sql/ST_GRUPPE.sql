-- Tabelle ST_GRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_GRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_GRUPPE';

create table if not exists ST_GRUPPE (
    GRU_ID serial primary key,
    GRU_NAME varchar(255),
    GRU_TEXT text,
    GRU_ANZAHL int,
    GRU_MINIMUM int,
    GRU_MAXIMUM int,
    GRU_TERMINE int,
    GRU_WARTELISTE int,
    GRU_PAT_ID int,
    GRU_STATUS varchar(20),
    GRU_ANM_ID int,
    GRU_TIMESTAMP timestamp(3) default localtimestamp
);
