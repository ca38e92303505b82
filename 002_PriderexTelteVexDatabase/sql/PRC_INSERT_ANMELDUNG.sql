-- PRC_INSERT_ANMELDUNG (PostgreSQL, for the SQL Server stand-in): signs an active user in.
-- Callers (020 MainModule.Login, AnmeldungDialog, 002 VB_Lizenz_200_1, 014 XmlInterface, 005, 009,
-- 010, 015) pass @kurz and @passwort (already encrypted by the caller, or empty) and read the
-- outputs @id (ANM_ID), @ben_id, @ben_kurz and @anm_zeit (whole seconds, so that PRC_GET_LOGIN
-- finds the login again from the time the client sends back), and ANM_HOSTNAME from the login's
-- row, the result set (020 keeps each computer's window layout under it). Each login is a row of
-- its own, made at the computer HOST_NAME() names, so a user may be logged in at several computers
-- and another computer's changes are seen (PRC_TIMER); a user with BEN_EINDEUTIG ("Eindeutige
-- Anmeldung") has one login only: the earlier ones are removed, and the computers holding them are
-- told at their next call that the user logged in at another computer (PRC_GET_LOGIN, error 1,
-- DbCommand.LoginError). Wrong user or password: no error and no login (the outputs stay empty),
-- so that 020's start shows AnmeldungDialog for a LoginTime of Date.MinValue.
drop function if exists PRC_INSERT_ANMELDUNG;
create function PRC_INSERT_ANMELDUNG(
    kurz varchar default null,
    passwort varchar default null,
    inout id int default null,
    inout ben_id int default null,
    inout ben_kurz varchar default null,
    inout anm_zeit timestamp default null,
    out c refcursor,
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
    if v_ben.BEN_ID is not null then
        if coalesce(v_ben.BEN_EINDEUTIG, false) then
            delete from ST_ANMELDUNG a where a.ANM_BEN_ID = v_ben.BEN_ID;
        end if;
        insert into ST_ANMELDUNG (ANM_BEN_ID, ANM_BEN_KURZ, ANM_STATUS, ANM_ZEIT, ANM_HOSTNAME)
        values (v_ben.BEN_ID, v_ben.BEN_KURZ, 'A', date_trunc('second', localtimestamp), host_name())
        returning * into v_anm;
    end if;

    open c for select * from ST_ANMELDUNG a where a.ANM_ID = v_anm.ANM_ID;
    id := v_anm.ANM_ID;
    ben_id := v_anm.ANM_BEN_ID;
    ben_kurz := v_anm.ANM_BEN_KURZ;
    anm_zeit := v_anm.ANM_ZEIT;
    retvalue := 0;
end $$;
