-- Tabelle ST_RAUM (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_RAUM;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_RAUM';

create table if not exists ST_RAUM (
    RAU_ID serial primary key,
    RAU_KURZ varchar(255),
    RAU_NAME varchar(255),
    RAU_TEXT text,
    RAU_TAKT int,
    RAU_BEGINN timestamp(3),
    RAU_5IN2 boolean,
    RAU_FREI boolean,
    RAU_VALID timestamp(3),
    RAU_STATUS varchar(20),
    RAU_ANM_ID int,
    RAU_TIMESTAMP timestamp(3) default localtimestamp
);
