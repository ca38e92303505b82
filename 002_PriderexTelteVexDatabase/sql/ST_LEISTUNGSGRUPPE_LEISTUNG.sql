-- Tabelle ST_LEISTUNGSGRUPPE_LEISTUNG (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_LEISTUNGSGRUPPE_LEISTUNG;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_LEISTUNGSGRUPPE_LEISTUNG';

create table if not exists ST_LEISTUNGSGRUPPE_LEISTUNG (
    LGL_ID serial primary key,
    LGL_LGR_ID int,
    LGL_LGR_KURZ varchar(255),
    LGL_LEI_ID int,
    LGL_LEI_KURZ varchar(255),
    LGL_ANZAHL int,
    LGL_FOLGE int
);
