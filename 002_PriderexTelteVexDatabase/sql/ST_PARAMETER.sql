-- Tabelle ST_PARAMETER (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer): values a
-- dialog stages for a procedure (PRC_INSERT_PARAMETER / PRC_DELETE_PARAMETER, read by
-- PRC_INSERT_SERIE_DEFINITION), per user, login time, area (@bereich) and order (@folge).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_PARAMETER;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_PARAMETER';

create table if not exists ST_PARAMETER (
    PAR_ID serial primary key,
    PAR_BEN_KURZ varchar(255),
    PAR_ANM_ZEIT timestamp(3),
    PAR_BEREICH varchar(255),
    PAR_FOLGE int,
    PAR_NAME varchar(255),
    PAR_WERT varchar(255)
);
