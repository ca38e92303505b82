-- Tabelle ST_AUSWAHL (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_AUSWAHL;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_AUSWAHL';

create table if not exists ST_AUSWAHL (
    AUS_ID serial primary key,
    AUS_TYP int,
    AUS_GRUPPE varchar(100),
    AUS_FOLGE int,
    AUS_NAME varchar(100),
    AUS_WERT varchar(1000),
    AUS_TEXT text,
    AUS_ANM_ID int,
    AUS_BEN_ID int,
    AUS_TIMESTAMP timestamp(3) default localtimestamp
);

-- The choices of the lists that dialogs fill through PRC_FILL_AUSWAHL and read as values: the
-- prescription types (AuftragTyp, AUS_WERT the number of 002 Konstanten.AuftragTyp), the
-- appointment statuses a user sets (Terminstatus, AUS_WERT the name TER_STATUS holds), the series
-- statuses SerieGrid filters by (Serienstatus, SER_STATUS), and the patient's and employee's sex,
-- title, name suffix and short salutation, whose values 002 Format tests (M/W/D; PROF and DR in the
-- title; Herrn, Frau, Familie): PatientDialog reads Geschlecht's text as its value, so both are the same.
insert into ST_AUSWAHL (AUS_TYP, AUS_GRUPPE, AUS_FOLGE, AUS_NAME, AUS_WERT) values
    (0, 'AuftragTyp', 1, 'Kasse', '1'),
    (0, 'AuftragTyp', 2, 'Privat', '2'),
    (0, 'AuftragTyp', 3, 'Barverkauf', '3'),
    (0, 'AuftragTyp', 4, 'Karte', '4'),
    (0, 'AuftragTyp', 5, 'BG', '5'),
    (0, 'Terminstatus', 1, 'Reserviert', 'RESERVIERT'),
    (0, 'Terminstatus', 2, 'Terminiert', 'TERMINIERT'),
    (0, 'Terminstatus', 3, 'Wahrgenommen', 'WAHRGENOMMEN'),
    (0, 'Terminstatus', 4, 'Ausgefallen', 'AUSGEFALLEN'),
    (0, 'Terminstatus', 5, 'Abgesagt', 'ABGESAGT'),
    (0, 'Serienstatus', 1, 'Reserviert', 'RESERVIERT'),
    (0, 'Serienstatus', 2, 'Terminiert', 'TERMINIERT'),
    (0, 'Serienstatus', 3, 'Gelöscht', 'GELOESCHT'),
    (0, 'Geschlecht', 1, 'M', 'M'),
    (0, 'Geschlecht', 2, 'W', 'W'),
    (0, 'Geschlecht', 3, 'D', 'D'),
    (0, 'Titel', 1, 'Dr.', 'Dr.'),
    (0, 'Titel', 2, 'Prof.', 'Prof.'),
    (0, 'Titel', 3, 'Prof. Dr.', 'Prof. Dr.'),
    (0, 'Namenszusatz', 1, 'von', 'von'),
    (0, 'Namenszusatz', 2, 'van', 'van'),
    (0, 'Namenszusatz', 3, 'zu', 'zu'),
    (0, 'AnredeKurz', 1, 'Herrn', 'Herrn'),
    (0, 'AnredeKurz', 2, 'Frau', 'Frau'),
    (0, 'AnredeKurz', 3, 'Familie', 'Familie');
