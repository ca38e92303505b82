-- PRC_UPDATE_BENUTZER_PASSWORT_NEU (PostgreSQL, for the SQL Server stand-in): 020 PasswortDialog and 002
-- SicherungDialog set the new (encrypted) password @passwort of the user @id.
drop function if exists PRC_UPDATE_BENUTZER_PASSWORT_NEU;
create function PRC_UPDATE_BENUTZER_PASSWORT_NEU(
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
