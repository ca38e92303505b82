-- Tabelle ST_TERMIN_WARTELISTE (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_TERMIN_WARTELISTE;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_TERMIN_WARTELISTE';

create table if not exists ST_TERMIN_WARTELISTE (
    TER_ID int,
    TER_PAT_ID int,
    TER_GRU_ID int,
    TER_FOLGE int,
    TER_MOBIL varchar(50),
    TER_MAN_ID int,
    TER_SMSID varchar(255),
    TER_SMSDATUM timestamp(3),
    TER_ANM_ID int,
    TER_TIMESTAMP timestamp(3) default localtimestamp
);
