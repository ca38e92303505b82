-- Tabelle ErrorLog (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer): the errors that the
-- web sync (023) writes through 016's ErrorLogService; 002 DbLog.ClearErrorLog drops those older
-- than a year.
create table if not exists ERRORLOG (
    Id serial primary key,
    Message text,
    Source text,
    Created timestamp(3)
);
