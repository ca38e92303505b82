-- PRC_INSERT_BENUTZER (PostgreSQL, for the SQL Server stand-in): 020 BenutzerDialog inserts an active
-- user (password already encrypted by the caller, or "Auto" for the automatic login) and returns its
-- id negated; a short name already in use is an error.
drop function if exists PRC_INSERT_BENUTZER;
create function PRC_INSERT_BENUTZER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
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
declare
    v_id int;
begin
    if exists (select 1 from ST_BENUTZER b where upper(b.BEN_KURZ) = upper(kurz) and coalesce(b.BEN_STATUS, 'A') <> 'D') then
        return HLP_ERROR(99, 'PRC_INSERT_BENUTZER', 'Es ist bereits ein Benutzer mit diesem Kurznamen vorhanden.');
    end if;
    insert into ST_BENUTZER (BEN_KURZ, BEN_NACHNAME, BEN_VORNAME, BEN_TEXT, BEN_STATUS, BEN_PASSWORT, BEN_RECHTE, BEN_EINDEUTIG,
        BEN_PROTOKOLL, BEN_KAL_ID, BEN_MIT_ID, BEN_ANM_ID, BEN_TIMESTAMP)
    values (upper(kurz), nachname, vorname, text, 'A', coalesce(passwort, ''), rechte, coalesce(eindeutig, false),
        coalesce(protokoll, false), kal_id, mit_id, HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning BEN_ID into v_id;
    return -v_id;
end $$;
