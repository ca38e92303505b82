-- Tabelle ST_BERUFSGRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_BERUFSGRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_BERUFSGRUPPE';

create table if not exists ST_BERUFSGRUPPE (
    BER_ID serial primary key,
    BER_KURZ varchar(255),
    BER_NAME varchar(255),
    BER_TEXT text,
    BER_STATUS varchar(20),
    BER_ANM_ID int,
    BER_TIMESTAMP timestamp(3) default localtimestamp
);
