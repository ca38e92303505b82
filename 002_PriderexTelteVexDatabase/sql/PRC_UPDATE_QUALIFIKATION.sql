-- PRC_UPDATE_QUALIFIKATION (PostgreSQL, for the SQL Server stand-in): 020 QualifikationDialog.Update.
-- Stores @kurz, @name and @text of the qualification @id.
drop function if exists PRC_UPDATE_QUALIFIKATION;
create function PRC_UPDATE_QUALIFIKATION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    text text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_QUALIFIKATION q set QUA_KURZ = kurz, QUA_NAME = name, QUA_TEXT = text,
        QUA_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), QUA_TIMESTAMP = localtimestamp
    where q.QUA_ID = id;
    return 0;
end $$;
