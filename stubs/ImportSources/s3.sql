-- Stand-in for the S3 database that 007/015's S3 import reads through the ODBC data source S3
-- (select * from DBA.T00801Person), a PostgreSQL database. Dates are OLE day numbers (days since
-- 30.12.1899): 45414 is 02.05.2024, 23514 is 17.05.1964.
drop schema if exists DBA cascade;
create schema DBA;
create table DBA.T00801Person (T00801_00802StatusNr int, T00801ManipulationZeit int, T00801PersonNr int,
    T00801Vorname varchar(30), T00801Nachname varchar(50), T00801Geburtsdatum int, T00801StrasseHNr varchar(50),
    T00801Land varchar(3), T00801PLZ varchar(10), T00801Ort varchar(50), T00801Telefon varchar(50), T00801Fax varchar(50),
    T00801Mobil varchar(50), T00801Email varchar(80), T00801Geschlecht varchar(1));
insert into DBA.T00801Person values
    (1, 45414, 4711, 'Stefan', 'Sdreimann', 23514, 'Hauptstr. 1', 'D', '10115', 'Berlin', '030 123456', '', '0171 7654321', 'stefan@example.org', 'm'),
    (1, 45414, 4712, 'Sabine', 'Sdreifrau', 21492, 'Seeweg 4', 'D', '14467', 'Potsdam', '0331 2345', '0331 2346', '', '', 'w'),
    (2, 45414, 4713, 'Ohne', '', 32893, '', 'D', '', '', '', '', '', '', 'm');
