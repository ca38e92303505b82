-- Tabelle ST_LEISTUNGSGRUPPE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_LEISTUNGSGRUPPE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_LEISTUNGSGRUPPE';

create table if not exists ST_LEISTUNGSGRUPPE (
    LGR_ID serial primary key,
    LGR_GUID uuid,
    LGR_KURZ varchar(255),
    LGR_NAME varchar(255),
    LGR_ANZAHL int,
    LGR_PREIS numeric(19,4),
    LGR_INTERNET boolean,
    LGR_UNZIP boolean,
    LGR_VARIABEL boolean,
    LGR_STATUS varchar(20),
    LGR_ANM_ID int,
    LGR_TIMESTAMP timestamp(3) default localtimestamp
);
