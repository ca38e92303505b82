-- Tabelle ST_KALENDERSPALTE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_KALENDERSPALTE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_KALENDERSPALTE';

create table if not exists ST_KALENDERSPALTE (
    KSP_ID serial primary key,
    KSP_KAL_ID int,
    KSP_KAL_NAME varchar(255),
    KSP_MIT_ID int,
    KSP_RAU_ID int,
    KSP_GER_ID int,
    KSP_LEI_ID int,
    KSP_LEI_KURZ varchar(255),
    KSP_KURZ varchar(255),
    KSP_NAME varchar(255),
    KSP_TAKT int,
    KSP_BEGINN timestamp(3),
    KSP_DATUM timestamp(3),
    KSP_5IN2 boolean,
    KSP_WOCHENTAG int,
    KSP_TEXT text,
    KSP_FOLGE int,
    KSP_ANM_ID int,
    KSP_TIMESTAMP timestamp(3) default localtimestamp
);
