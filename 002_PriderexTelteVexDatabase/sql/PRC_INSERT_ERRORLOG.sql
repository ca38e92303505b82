-- PRC_INSERT_ERRORLOG (PostgreSQL, for the SQL Server stand-in): 020 MainModule's
-- LogExceptionHandler writes an exception to ST_ERRORLOG (@ben_kurz, @anm_zeit, @text,
-- @exception). Before the login, user and time are empty.
drop function if exists PRC_INSERT_ERRORLOG;
create function PRC_INSERT_ERRORLOG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    text varchar default null,
    exception text default null) returns int
language plpgsql as $$
begin
    insert into ST_ERRORLOG (ERR_BEN_KURZ, ERR_ANM_ZEIT, ERR_ANM_ID, ERR_TEXT, ERR_EXCEPTION, ERR_TIMESTAMP)
    values (ben_kurz, anm_zeit, HLP_ANMELDUNG(ben_kurz, anm_zeit), text, exception, localtimestamp);
    return 0;
end $$;
