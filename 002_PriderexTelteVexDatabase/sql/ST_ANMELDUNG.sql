-- Tabelle ST_ANMELDUNG (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_ANMELDUNG;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_ANMELDUNG';

create table if not exists ST_ANMELDUNG (
    ANM_ID serial primary key,
    ANM_BEN_ID int,
    ANM_BEN_KURZ varchar(20),
    ANM_STATUS varchar(20),
    ANM_ZEIT timestamp(3) default localtimestamp,
    ANM_HOSTNAME varchar(255)
);
