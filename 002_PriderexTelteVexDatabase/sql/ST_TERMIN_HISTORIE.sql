-- Tabelle ST_TERMIN_HISTORIE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TERMIN_HISTORIE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TERMIN_HISTORIE';

create table if not exists ST_TERMIN_HISTORIE (
    THI_ID serial primary key,
    TER_ID int,
    THI_TEXT text,
    THI_BEN_KURZ varchar(20),
    THI_ANM_ID int,
    THI_ZEIT timestamp(3)
);
