-- Tabelle ST_POSITION (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_POSITION;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_POSITION';

create table if not exists ST_POSITION (
    POS_ID serial primary key,
    POS_NUMMER varchar(50),
    POS_KURZ varchar(255),
    POS_NAME varchar(255),
    POS_TEXT text,
    POS_STATUS varchar(20),
    POS_BEFUND boolean,
    POS_BLANKO boolean,
    POS_BLANKO_INTERVALLE int,
    POS_EINMALIG int,
    POS_GRUPPE boolean,
    POS_HAUSBESUCH boolean,
    POS_KILOMETERGELD boolean,
    POS_WEGEPAUSCHALE boolean,
    POS_ZUZAHLUNG boolean,
    POS_ANM_ID int,
    POS_TIMESTAMP timestamp(3) default localtimestamp
);
