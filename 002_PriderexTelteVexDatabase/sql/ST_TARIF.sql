-- Tabelle ST_TARIF (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TARIF;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TARIF';

create table if not exists ST_TARIF (
    TAR_ID serial primary key,
    TAR_MAN_ID int,
    TAR_KURZ varchar(255),
    TAR_NAME varchar(255),
    TAR_TEXT text,
    TAR_STATUS varchar(20),
    TAR_PRIVAT boolean,
    TAR_ANM_ID int,
    TAR_TIMESTAMP timestamp(3) default localtimestamp
);
