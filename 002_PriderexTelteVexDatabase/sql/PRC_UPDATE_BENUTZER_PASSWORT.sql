-- PRC_UPDATE_BENUTZER_PASSWORT (PostgreSQL, for the SQL Server stand-in): 020 BenutzerDialog resets the password
-- of the user @id (empty: the user sets a new one at the next login).
drop function if exists PRC_UPDATE_BENUTZER_PASSWORT;
create function PRC_UPDATE_BENUTZER_PASSWORT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    passwort varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_BENUTZER b set BEN_PASSWORT = coalesce(passwort, ''), BEN_TIMESTAMP = localtimestamp where b.BEN_ID = id;
    return 0;
end $$;
