-- Tabelle ST_BENUTZER (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_BENUTZER;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_BENUTZER';

create table if not exists ST_BENUTZER (
    BEN_ID serial primary key,
    BEN_KURZ varchar(20),
    BEN_NACHNAME varchar(255),
    BEN_VORNAME varchar(255),
    BEN_TEXT text,
    BEN_STATUS varchar(20),
    BEN_PASSWORT varchar(255),
    BEN_RECHTE varchar(255),
    BEN_EINDEUTIG boolean,
    BEN_PROTOKOLL boolean,
    BEN_KAL_ID int,
    BEN_MIT_ID int,
    BEN_ANM_ID int,
    BEN_TIMESTAMP timestamp(3) default localtimestamp
);

-- The built-in users: SUPER (administrator, empty password), XML (the Starke Praxis interface and
-- the sync service), SMS (the SMS programs; the password is Password.Encrypt("SMS")) and WEB
-- (changes from the web service). No user has the automatic login password 'Auto'.
insert into ST_BENUTZER (BEN_ID, BEN_KURZ, BEN_NACHNAME, BEN_VORNAME, BEN_STATUS, BEN_PASSWORT, BEN_RECHTE, BEN_EINDEUTIG, BEN_PROTOKOLL, BEN_TIMESTAMP) values
    (1, 'SUPER', 'Administrator', '', 'A', '', '*', false, false, localtimestamp),
    (2, 'XML', 'Schnittstelle', '', 'A', '', '*', false, false, localtimestamp),
    (3, 'SMS', 'SMS', '', 'A', 'vFpUArOiXUE=', '*', false, false, localtimestamp),
    (4, 'WEB', 'Internet', '', 'A', '', '*', false, false, localtimestamp)
on conflict do nothing;
select setval(pg_get_serial_sequence('st_benutzer', 'ben_id'), (select max(BEN_ID) from ST_BENUTZER));
