-- Stand-in for the AOK database that 009's AOK import reads and writes back (DPS2.Personen,
-- DPS2.Krankenkasse), for the catalog AOK of the SQL Server stand-in (PostgreSQL dialect). The
-- program adds LastChange, NoTrigger, the update trigger and UpdatePerson itself.
drop schema if exists DPS2 cascade;
drop function if exists UpdatePerson;
create schema DPS2;
create table DPS2.Krankenkasse (PKey int, Name varchar(80));
create table DPS2.Personen (PKey timestamp(3), Name varchar(50), Vorname varchar(30), Strasse varchar(50), PLZ_Ort varchar(61),
    KVNr varchar(12), TelefonPrivat varchar(100), TelefonDienstlich varchar(100), Geburtsdatum timestamp(3), Geschlecht int,
    Krankenkasse int);
insert into DPS2.Krankenkasse values (1, 'AOK Rheinland/Hamburg'), (2, 'AOK Nordost');
insert into DPS2.Personen values
    ('2024-05-02 09:00', 'Aokmann', 'Anton', 'Domstr. 1', '50667 Köln', 'A123456789', '0221 111', '0221 222', '1964-05-17', 0, 1),
    ('2024-05-02 09:01', 'Aokfrau', 'Berta', 'Ring 3', '10115 Berlin', 'B987654321', '030 333', '', '1958-11-03', 1, 2),
    ('2024-05-02 09:02', '', 'Ohne', '', '', '', '', '', '1990-01-20', 0, 1);
