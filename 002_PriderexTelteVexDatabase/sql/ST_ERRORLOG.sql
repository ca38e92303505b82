-- Tabelle ST_ERRORLOG (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_ERRORLOG;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_ERRORLOG';

create table if not exists ST_ERRORLOG (
    ERR_ID serial primary key,
    ERR_BEN_KURZ varchar(20),
    ERR_ANM_ZEIT timestamp(3),
    ERR_ANM_ID int,
    ERR_TEXT text,
    ERR_EXCEPTION text,
    ERR_TIMESTAMP timestamp(3) default localtimestamp
);
