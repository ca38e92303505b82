-- Tabelle ST_GERAET (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_GERAET;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_GERAET';

create table if not exists ST_GERAET (
    GER_ID serial primary key,
    GER_KURZ varchar(255),
    GER_NAME varchar(255),
    GER_TEXT text,
    GER_TAKT int,
    GER_BEGINN timestamp(3),
    GER_5IN2 boolean,
    GER_VALID timestamp(3),
    GER_STATUS varchar(20),
    GER_ANM_ID int,
    GER_TIMESTAMP timestamp(3) default localtimestamp
);
