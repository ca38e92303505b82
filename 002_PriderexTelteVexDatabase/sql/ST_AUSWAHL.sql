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
-- prescription types (AuftragTyp, AUS_WERT the number of 002 Konstanten.AuftragTyp) and the
-- appointment statuses a user sets (Terminstatus, AUS_WERT the name TER_STATUS holds).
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
    (0, 'Terminstatus', 5, 'Abgesagt', 'ABGESAGT');
