-- Tabelle ST_KATEGORIE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_KATEGORIE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_KATEGORIE';

create table if not exists ST_KATEGORIE (
    KAT_ID serial primary key,
    KAT_MAN_ID int,
    KAT_NAME varchar(255),
    KAT_ICON text,
    KAT_TEXT text,
    KAT_STATUS varchar(20),
    KAT_ANM_ID int,
    KAT_TIMESTAMP timestamp(3) default localtimestamp
);
