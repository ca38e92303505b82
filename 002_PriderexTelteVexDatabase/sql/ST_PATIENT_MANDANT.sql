-- Tabelle ST_PATIENT_MANDANT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_PATIENT_MANDANT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_PATIENT_MANDANT';

create table if not exists ST_PATIENT_MANDANT (
    PMA_ID serial primary key,
    PMA_MAN_ID int,
    PMA_PAT_ID int,
    PMA_NUMMER varchar(20),
    PMA_KAT_ID int,
    PMA_TAR_ID int
);
