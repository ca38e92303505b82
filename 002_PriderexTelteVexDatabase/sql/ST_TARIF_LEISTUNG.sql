-- Tabelle ST_TARIF_LEISTUNG (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TARIF_LEISTUNG;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TARIF_LEISTUNG';

create table if not exists ST_TARIF_LEISTUNG (
    TLE_ID serial primary key,
    TLE_TAR_ID int,
    TLE_TAR_KURZ varchar(255),
    TLE_LEI_ID int,
    TLE_LEI_KURZ varchar(255),
    TLE_LGR_ID int,
    TLE_LGR_KURZ varchar(255),
    TLE_NUMMER varchar(50)
);
