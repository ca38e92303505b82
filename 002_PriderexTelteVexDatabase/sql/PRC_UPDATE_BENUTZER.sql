-- PRC_UPDATE_BENUTZER (PostgreSQL, for the SQL Server stand-in): 020 BenutzerDialog writes the user @id;
-- a @passwort left empty keeps the password. A short name used by another user is an error.
drop function if exists PRC_UPDATE_BENUTZER;
create function PRC_UPDATE_BENUTZER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    nachname varchar default null,
    vorname varchar default null,
    mit_id int default null,
    passwort varchar default null,
    rechte varchar default null,
    eindeutig boolean default false,
    protokoll boolean default false,
    text varchar default null,
    kal_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_BENUTZER b where upper(b.BEN_KURZ) = upper(kurz) and b.BEN_ID <> id and coalesce(b.BEN_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_UPDATE_BENUTZER', 'Es ist bereits ein Benutzer mit diesem Kurznamen vorhanden.');
    end if;
    update ST_BENUTZER b set BEN_KURZ = upper(kurz), BEN_NACHNAME = nachname, BEN_VORNAME = vorname, BEN_TEXT = text,
        BEN_PASSWORT = coalesce(nullif(passwort, ''), b.BEN_PASSWORT), BEN_RECHTE = rechte, BEN_EINDEUTIG = coalesce(eindeutig, false),
        BEN_PROTOKOLL = coalesce(protokoll, false), BEN_KAL_ID = kal_id, BEN_MIT_ID = mit_id,
        BEN_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), BEN_TIMESTAMP = localtimestamp
    where b.BEN_ID = id;
    return 0;
end $$;
