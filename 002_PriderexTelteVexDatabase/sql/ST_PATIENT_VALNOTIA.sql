-- Tabelle ST_PATIENT_VALNOTIA (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_PATIENT_VALNOTIA;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_PATIENT_VALNOTIA';

create table if not exists ST_PATIENT_VALNOTIA (
    PJI_ID serial primary key,
    PJI_PAT_ID int,
    PJI_DATUM timestamp(3),
    PJI_VORNAME varchar(255),
    PJI_GEBURTSDATUM timestamp(3),
    PJI_ERWACHSENE int,
    PJI_KINDER int,
    PJI_PAKET varchar(255),
    PJI_PREIS numeric(19,4),
    PJI_ZEITWUNSCH varchar(255),
    PJI_TEXT text,
    PJI_ESSEN_1 varchar(255),
    PJI_ESSEN_2 varchar(255),
    PJI_ESSEN_3 varchar(255),
    PJI_ESSEN_4 varchar(255),
    PJI_ESSEN_5 varchar(255),
    PJI_ESSEN_6 varchar(255),
    PJI_ESSEN_7 varchar(255),
    PJI_ESSEN_8 varchar(255),
    PJI_ESSEN_9 varchar(255),
    PJI_ESSEN_10 varchar(255),
    PJI_OPTION_BO int,
    PJI_OPTION_FU boolean,
    PJI_OPTION_HS boolean,
    PJI_OPTION_JB boolean,
    PJI_OPTION_KL boolean,
    PJI_OPTION_SH boolean,
    PJI_ZEIT_BO varchar(255),
    PJI_ZEIT_ES varchar(255),
    PJI_ZEIT_FU varchar(255),
    PJI_ZEIT_HS varchar(255),
    PJI_ZEIT_KL varchar(255)
);
