-- Tabelle ST_GRUPPE_LEISTUNG (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_GRUPPE_LEISTUNG;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_GRUPPE_LEISTUNG';

create table if not exists ST_GRUPPE_LEISTUNG (
    GRL_ID serial primary key,
    GRL_GRU_ID int,
    GRL_LGR_ID int,
    GRL_LGR_KURZ varchar(255),
    GRL_LEI_KURZ varchar(255),
    GRL_LEI_VORBEREITUNG boolean,
    GRL_DAUER int,
    GRL_FOLGE int,
    GRL_REF_ID int,
    GRL_REF_KURZ varchar(255),
    GRL_REF_NAME varchar(255),
    GRL_REF_TYP int
);
