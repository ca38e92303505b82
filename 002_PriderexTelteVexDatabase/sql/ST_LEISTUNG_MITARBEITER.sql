-- Tabelle ST_LEISTUNG_MITARBEITER (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_LEISTUNG_MITARBEITER;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_LEISTUNG_MITARBEITER';

create table if not exists ST_LEISTUNG_MITARBEITER (
    LMI_ID serial primary key,
    LMI_LEI_ID int,
    LMI_LEI_KURZ varchar(255),
    LMI_MIT_ID int,
    LMI_MIT_KURZ varchar(255),
    LMI_PRIO int,
    LMI_RANDOM boolean,
    LMI_RAU_KURZ varchar(255),
    LMI_GER_KURZ varchar(255)
);
