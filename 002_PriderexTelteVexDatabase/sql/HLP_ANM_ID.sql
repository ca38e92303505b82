-- Helper (PostgreSQL, for the SQL Server stand-in): the ANM_ID of the caller's login from
-- @ben_kurz and @anm_zeit. anm_zeit comes as text (some callers pass it as a string); when it
-- names no login exactly, the user's latest login is taken. Null when the user has none.
drop function if exists HLP_ANM_ID;
create function HLP_ANM_ID(p_ben_kurz varchar, p_anm_zeit varchar) returns int
language plpgsql stable as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    begin
        v_id := HLP_ANMELDUNG(p_ben_kurz, p_anm_zeit::timestamp);
    exception when others then
        v_id := null;
    end;
    if v_id is null then
        v_id := (select max(a.ANM_ID) from ST_ANMELDUNG a where upper(a.ANM_BEN_KURZ) = upper(p_ben_kurz));
    end if;
    return v_id;
end $$;
