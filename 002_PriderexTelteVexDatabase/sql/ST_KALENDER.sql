-- Tabelle ST_KALENDER (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_KALENDER;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_KALENDER';

create table if not exists ST_KALENDER (
    KAL_ID serial primary key,
    KAL_STATUS varchar(20),
    KAL_TYP int,
    KAL_NAME varchar(255),
    KAL_ORDNER varchar(255),
    KAL_SYSTEM boolean,
    KAL_TEXT text,
    KAL_ANM_ID int,
    KAL_TIMESTAMP timestamp(3) default localtimestamp
);
