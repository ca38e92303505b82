-- Tabelle ST_ERROR (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_ERROR;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_ERROR';

create table if not exists ST_ERROR (
    Id serial primary key,
    ResultError int,
    ResultId int,
    ResultName varchar(255),
    ResultType varchar(50),
    ResultText text
);
