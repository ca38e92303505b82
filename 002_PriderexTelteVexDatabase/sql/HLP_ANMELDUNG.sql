-- Helper (PostgreSQL, for the SQL Server stand-in): the ANM_ID of the login that the procedures'
-- @ben_kurz and @anm_zeit name, or null when there is none.
drop function if exists HLP_ANMELDUNG;
create function HLP_ANMELDUNG(p_ben_kurz varchar, p_anm_zeit timestamp) returns int
language plpgsql stable as $$
begin
    return (select max(a.ANM_ID) from ST_ANMELDUNG a
            where upper(a.ANM_BEN_KURZ) = upper(p_ben_kurz) and a.ANM_ZEIT = date_trunc('second', p_anm_zeit));
end $$;
