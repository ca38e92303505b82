-- Tabelle ST_QUALIFIKATION (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_QUALIFIKATION;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_QUALIFIKATION';

create table if not exists ST_QUALIFIKATION (
    QUA_ID serial primary key,
    QUA_BER_ID int,
    QUA_KURZ varchar(255),
    QUA_NAME varchar(255),
    QUA_TEXT text,
    QUA_STATUS varchar(20),
    QUA_ANM_ID int,
    QUA_TIMESTAMP timestamp(3) default localtimestamp
);
