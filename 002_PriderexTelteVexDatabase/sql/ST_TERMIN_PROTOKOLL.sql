-- Tabelle ST_TERMIN_PROTOKOLL (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TERMIN_PROTOKOLL;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TERMIN_PROTOKOLL';

create table if not exists ST_TERMIN_PROTOKOLL (
    TPR_ID serial primary key,
    TER_ID int,
    TER_GUID uuid,
    TER_TYP int,
    TER_STATUS varchar(20),
    TER_BEGINN timestamp(3),
    TER_ENDE timestamp(3),
    TER_PAT_ID int,
    TER_MIT_ID int,
    TER_RAU_ID int,
    TER_GER_ID int,
    TER_LEI_KURZ varchar(255),
    TPR_TYP int,
    TPR_TEXT text,
    TPR_BEN_KURZ varchar(20),
    TPR_ANM_ID int,
    TPR_ZEIT timestamp(3)
);
