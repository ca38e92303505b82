-- Tabelle ST_REPORT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_REPORT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_REPORT';

create table if not exists ST_REPORT (
    REP_ID serial primary key,
    REP_NAME varchar(255),
    REP_TEXT text,
    REP_DATUM timestamp(3),
    REP_STATUS varchar(20),
    REP_KOMMENTAR varchar(255),
    REP_BEREICH varchar(255),
    REP_VERSION int,
    REP_KUNDE boolean,
    REP_ANM_ID int,
    REP_TIMESTAMP timestamp(3) default localtimestamp
);
