-- PRC_INSERT_ANMELDUNG (PostgreSQL, for the SQL Server stand-in): signs an active user in.
-- Callers (020 MainModule.Login, AnmeldungDialog, 002 VB_Lizenz_200_1, 014 XmlInterface, 005, 009,
-- 010, 015) pass @kurz and @passwort (already encrypted by the caller, or empty) and read the
-- outputs @id (ANM_ID), @ben_id, @ben_kurz and @anm_zeit (whole seconds, so that PRC_GET_LOGIN
-- finds the login again from the time the client sends back). A user with BEN_EINDEUTIG set
-- always gets a new login and the earlier ones are removed; any other user gets the last login
-- back. Wrong user or password: no error and no login (the outputs stay empty), so that 020's start
-- shows AnmeldungDialog for a LoginTime of Date.MinValue; error 1 is DbCommand.LoginError, a login
-- taken over at another computer, which ends the program.
drop function if exists PRC_INSERT_ANMELDUNG;
create function PRC_INSERT_ANMELDUNG(
    kurz varchar default null,
    passwort varchar default null,
    inout id int default null,
    inout ben_id int default null,
    inout ben_kurz varchar default null,
    inout anm_zeit timestamp default null,
    out retvalue int)
language plpgsql as $$
declare
    v_ben ST_BENUTZER%rowtype;
    v_anm ST_ANMELDUNG%rowtype;
begin
    select * into v_ben from ST_BENUTZER b
    where upper(b.BEN_KURZ) = upper(kurz) and b.BEN_STATUS = 'A'
      and coalesce(b.BEN_PASSWORT, '') = coalesce(passwort, '')
    order by b.BEN_ID limit 1;
    if v_ben.BEN_ID is null then
        id := null; ben_id := null; ben_kurz := null; anm_zeit := null;
        retvalue := 0;
        return;
    end if;

    if coalesce(v_ben.BEN_EINDEUTIG, false) then
        delete from ST_ANMELDUNG a where a.ANM_BEN_ID = v_ben.BEN_ID;
    else
        select * into v_anm from ST_ANMELDUNG a where a.ANM_BEN_ID = v_ben.BEN_ID order by a.ANM_ID desc limit 1;
    end if;
    if v_anm.ANM_ID is null then
        insert into ST_ANMELDUNG (ANM_BEN_ID, ANM_BEN_KURZ, ANM_STATUS, ANM_ZEIT, ANM_HOSTNAME)
        values (v_ben.BEN_ID, v_ben.BEN_KURZ, 'A', date_trunc('second', localtimestamp), inet_client_addr()::text)
        returning * into v_anm;
    end if;

    id := v_anm.ANM_ID;
    ben_id := v_ben.BEN_ID;
    ben_kurz := v_ben.BEN_KURZ;
    anm_zeit := v_anm.ANM_ZEIT;
    retvalue := 0;
end $$;
