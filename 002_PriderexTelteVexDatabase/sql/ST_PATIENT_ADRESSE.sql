-- Tabelle ST_PATIENT_ADRESSE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_PATIENT_ADRESSE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_PATIENT_ADRESSE';

create table if not exists ST_PATIENT_ADRESSE (
    PAD_ID serial primary key,
    PAD_PAT_ID int,
    PAD_PAT_NAME varchar(255),
    PAD_ADR_ID int,
    PAD_FOLGE int
);
