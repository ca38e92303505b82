-- Tabelle ST_BUTTONBAR (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_BUTTONBAR;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_BUTTONBAR';

create table if not exists ST_BUTTONBAR (
    BAR_ID serial primary key,
    BAR_BEN_ID int,
    BAR_GROUP varchar(255),
    BAR_KEY varchar(255),
    BAR_TAG varchar(255),
    BAR_TEXT varchar(255),
    BAR_IMAGE int,
    BAR_FOLGE int
);
