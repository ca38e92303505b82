-- Tabelle ST_AUSWAHL (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_AUSWAHL;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_AUSWAHL';

create table if not exists ST_AUSWAHL (
    AUS_ID serial primary key,
    AUS_TYP int,
    AUS_GRUPPE varchar(100),
    AUS_FOLGE int,
    AUS_NAME varchar(100),
    AUS_WERT varchar(1000),
    AUS_TEXT text,
    AUS_ANM_ID int,
    AUS_BEN_ID int,
    AUS_TIMESTAMP timestamp(3) default localtimestamp
);
