-- Tabelle ST_FEHLER (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_FEHLER;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_FEHLER';

create table if not exists ST_FEHLER (
    FEH_ID int primary key,
    FEH_TYP int,
    FEH_TITEL varchar(255),
    FEH_TEXT text
);

-- Messages for the error numbers the code names (002 Fehler.vb, DbCommand.LoginError = 1, the
-- rows 004 Config.Localization rewrites). FEH_TYP: 1 information (silent), 2 message, 3 fatal.
insert into ST_FEHLER (FEH_ID, FEH_TYP, FEH_TITEL, FEH_TEXT) values
    (1, 3, 'Anmeldung', 'Die Anmeldung ist ungültig.'),
    (2, 2, 'Termin speichern', 'Termine in der Vergangenheit können nicht angelegt werden.'),
    (3, 2, 'Termin speichern', 'Termine in der Vergangenheit können nicht geändert werden.'),
    (4, 2, 'Termin speichern', 'Der Termin überschneidet sich mit einem anderen Termin.'),
    (5, 2, 'Termin speichern', 'Es ist kein Mitarbeiter frei.'),
    (6, 2, 'Termin speichern', 'Es ist kein Mitarbeiter frei.'),
    (7, 2, 'Termin speichern', 'Es ist kein Raum frei.'),
    (8, 2, 'Termin speichern', 'Es ist kein Raum frei.'),
    (9, 2, 'Termin speichern', 'Es ist kein Gerät frei.'),
    (10, 2, 'Termin speichern', 'Es ist kein Gerät frei.'),
    (11, 2, 'Termin speichern', 'Für die Leistung ist kein Mitarbeiter angegeben.'),
    (12, 2, 'Termin speichern', 'Für die Leistung ist kein Raum angegeben.'),
    (13, 2, 'Termin speichern', 'Für die Leistung ist kein Gerät angegeben.'),
    (14, 2, 'Termin speichern', 'Für die Leistung wird kein Mitarbeiter benötigt.'),
    (15, 2, 'Termin speichern', 'Für die Leistung wird kein Raum benötigt.'),
    (16, 2, 'Termin speichern', 'Für die Leistung wird kein Gerät benötigt.'),
    (17, 2, 'Termin prüfen', 'Termine in der Zukunft können nicht geprüft werden.'),
    (18, 2, 'Termin prüfen', 'Geprüfte Termine können nicht geändert oder gelöscht werden.'),
    (19, 2, 'Termin speichern', 'Die Verordnung ist bereits vollständig verplant.'),
    (20, 2, 'Patient speichern', 'Es ist bereits ein Patient mit diesem Namen und Geburtsdatum vorhanden.'),
    (26, 2, 'Leistungsgruppe speichern', 'Es ist bereits eine Leistungsgruppe mit diesem Kurznamen vorhanden.'),
    (32, 2, 'Patient speichern', 'Es ist bereits ein Patient mit dieser Nummer vorhanden.'),
    (34, 2, 'Verordnung speichern', 'Es ist bereits eine Verordnung mit dieser Nummer vorhanden.'),
    (38, 2, 'Patient für Gruppe speichern', 'Der Patient ist bereits in der Gruppe.'),
    (39, 2, 'Termin speichern', 'Der Termin ist nicht mehr verfügbar.'),
    (40, 2, 'Gruppentermin', 'Der Patient ist bereits im Gruppentermin vorhanden.'),
    (41, 2, 'Gruppentermin', 'Der Gruppentermin ist voll.'),
    (42, 2, 'Verordnung hinzufügen', 'Die Verordnung passt nicht zu den Leistungen des Termins.'),
    (43, 2, 'Gruppentermin', 'Die Verordnung ist bereits vollständig verplant.'),
    (44, 2, 'Termin speichern', 'Der Termin enthält nur eine Vorbereitung.'),
    (45, 2, 'Gruppentermin', 'Für den Gruppentermin sind keine Positionen vorhanden.'),
    (47, 2, 'Verordnung hinzufügen', 'Die Verordnung ist ein Hausbesuch.'),
    (52, 2, 'Leistung', 'Es ist noch eine Leistungsgruppe mit dieser Leistung vorhanden.'),
    (53, 2, 'Leistungsgruppe', 'Die Leistungsgruppe enthält deaktivierte Leistungen.'),
    (61, 2, 'Kategorie speichern', 'Es ist bereits eine Kategorie mit diesem Namen vorhanden.'),
    (69, 2, 'Patient speichern', 'Es ist bereits ein Patient mit diesem Namen und Telefon vorhanden.'),
    (80, 2, 'Warteliste', 'Die Warteliste des Gruppentermins ist voll.'),
    (85, 1, 'Mitarbeiter deaktivieren', 'Der Mitarbeiter hat noch Termine in der Zukunft.'),
    (86, 1, 'Mitarbeiter deaktivieren', 'Der Mitarbeiter hat noch laufende Serien.'),
    (88, 2, 'Termin speichern', 'Die Frequenz der Verordnung wird nicht eingehalten.'),
    (89, 2, 'Termin speichern', 'Der Termin überschneidet sich und die Frequenz der Verordnung wird nicht eingehalten.'),
    (101, 2, 'Termin speichern', 'Der Patient hat im angegebenen Zeitraum bereits einen Termin.'),
    (102, 2, 'Termin speichern', 'Der Termin liegt an einem Feiertag.'),
    (103, 2, 'Termin speichern', 'Der Mitarbeiter hat im angegebenen Zeitraum Urlaub.'),
    (104, 2, 'Termin speichern', 'Der Mitarbeiter ist im angegebenen Zeitraum bereits belegt.'),
    (105, 2, 'Termin speichern', 'Der Raum ist im angegebenen Zeitraum bereits belegt.'),
    (106, 2, 'Termin speichern', 'Das Gerät ist im angegebenen Zeitraum bereits belegt.'),
    (107, 2, 'Termin speichern', 'Der Mitarbeiter ist im angegebenen Zeitraum nicht anwesend.'),
    (108, 2, 'Termin speichern', 'Der Raum ist im angegebenen Zeitraum nicht verfügbar.'),
    (109, 2, 'Termin speichern', 'Das Gerät ist im angegebenen Zeitraum nicht verfügbar.'),
    (120, 1, 'Termin speichern', 'Der Mitarbeiter wurde manuell gewählt.'),
    (121, 1, 'Termin speichern', 'Der Raum wurde manuell gewählt.'),
    (122, 1, 'Termin speichern', 'Das Gerät wurde manuell gewählt.'),
    (123, 2, 'Termin speichern', 'Die Höchstzahl der Termine ist erreicht.'),
    (124, 2, 'Termin speichern', 'Der Termin liegt zu lange nach dem Ausstellungsdatum.'),
    (125, 2, 'Termin speichern', 'Der Termin liegt vor dem Ausstellungsdatum.'),
    (131, 2, 'Termin speichern', 'Der Termin enthält mehrere vorrangige Leistungen.'),
    (132, 2, 'Termin speichern', 'Der dringliche Termin beginnt zu spät.')
on conflict do nothing;
