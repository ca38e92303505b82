-- The version table that drives Database.Create/Update (PostgreSQL, for the SQL Server stand-in).
-- One row per step: VER_AKTION Call/Create/Delete/Execute/Run/Update/RunFull, VER_DATEI the script
-- in Database.zip (without ".sql") or the procedure/VB step to run, VER_ERLEDIGT 1 once done.
create table if not exists ST_VERSION (
    VER_ID serial primary key,
    VER_NUMMER int,
    VER_LEVEL int,
    VER_AKTION varchar(20),
    VER_DATEI varchar(100),
    VER_TEXT varchar(255),
    VER_ERLEDIGT int default 0
);
