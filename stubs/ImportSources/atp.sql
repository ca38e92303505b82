-- Stand-in for the ATP database that 005's ATP import reads (select * from Personen), for the
-- catalog ATP of the SQL Server stand-in (PostgreSQL dialect). Birth dates are text, read de-DE.
drop table if exists Personen;
create table Personen (id int, changed timestamp(3), PatientenID varchar(20), Vorname varchar(30), NachName varchar(50),
    GebDat varchar(20), Strasse varchar(50), PLZ varchar(10), Ort varchar(50), TelPriv varchar(50), TelGesch varchar(50),
    TelMobil varchar(50), EMail varchar(80), Geschlecht varchar(1));
insert into Personen values
    (1, '2024-05-02 09:00', 'A100200300', 'Max', 'Atpmann', '17.05.1964', 'Lindenweg 2', '20095', 'Hamburg', '040 123456', '', '0171 1234567', 'max@example.org', 'M'),
    (2, '2024-05-02 09:30', 'B200300400', 'Erika', 'Atpfrau', '03.11.1958', 'Am Markt 7', '22085', 'Hamburg', '040 654321', '040 999', '', '', 'W'),
    (3, '2024-05-02 10:00', 'C300400500', 'Ohne', '', '20.01.1990', '', '', '', '', '', '', '', 'M');
