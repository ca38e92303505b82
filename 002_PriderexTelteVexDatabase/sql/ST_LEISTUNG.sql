-- Tabelle ST_LEISTUNG (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_LEISTUNG;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_LEISTUNG';

create table if not exists ST_LEISTUNG (
    LEI_ID serial primary key,
    LEI_GUID uuid,
    LEI_KURZ varchar(255),
    LEI_NAME varchar(255),
    LEI_DAUER int,
    LEI_PREIS numeric(19,4),
    LEI_VORBEREITUNG boolean,
    LEI_NACHBEREITUNG boolean,
    LEI_EINMALIG int,
    LEI_HAUSBESUCH boolean,
    LEI_BLANKO boolean,
    LEI_INTERNET boolean,
    LEI_LEERZEICHEN varchar(1),
    LEI_FARBE int,
    LEI_FARBNAME varchar(255),
    LEI_FARBE_KOPIEREN boolean,
    LEI_BER_ID int,
    LEI_QUA_ID int,
    LEI_RGR_ID int,
    LEI_GGR_ID int,
    LEI_H_RGR_ID int,
    LEI_H_GGR_ID int,
    LEI_STATUS varchar(20),
    LEI_ANM_ID int,
    LEI_TIMESTAMP timestamp(3) default localtimestamp,
    TaskId int,
    Modified int
);
