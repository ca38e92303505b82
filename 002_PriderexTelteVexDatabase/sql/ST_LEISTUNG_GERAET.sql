-- Tabelle ST_LEISTUNG_GERAET (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_LEISTUNG_GERAET;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_LEISTUNG_GERAET';

create table if not exists ST_LEISTUNG_GERAET (
    LGE_ID serial primary key,
    LGE_LEI_ID int,
    LGE_LEI_KURZ varchar(255),
    LGE_GER_ID int,
    LGE_GER_KURZ varchar(255),
    LGE_PRIO int,
    LGE_RANDOM boolean,
    LGE_MIT_KURZ varchar(255),
    LGE_RAU_KURZ varchar(255)
);
