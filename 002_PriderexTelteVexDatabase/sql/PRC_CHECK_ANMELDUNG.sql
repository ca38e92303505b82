-- PRC_CHECK_ANMELDUNG (PostgreSQL, for the SQL Server stand-in): 020 MainForm's login timer asks whether
-- the login @id of @ben_kurz still exists (PRC_INSERT_ANMELDUNG of a user with BEN_EINDEUTIG removes
-- the others); one row with VALID.
drop function if exists PRC_CHECK_ANMELDUNG;
create function PRC_CHECK_ANMELDUNG(
    id int default null,
    ben_kurz varchar default null,
    anm_zeit timestamp default null) returns table(VALID boolean)
language sql stable as $$
    select exists (select 1 from ST_ANMELDUNG a where a.ANM_ID = id and upper(a.ANM_BEN_KURZ) = upper(ben_kurz)
                   and coalesce(a.ANM_STATUS, 'A') = 'A');
$$;
