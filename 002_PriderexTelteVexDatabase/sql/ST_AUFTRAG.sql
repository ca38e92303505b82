-- Tabelle ST_AUFTRAG (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_AUFTRAG;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_AUFTRAG';

create table if not exists ST_AUFTRAG (
    AUF_ID serial primary key,
    AUF_MAN_ID int,
    AUF_NUMMER varchar(50),
    AUF_TEXT text,
    AUF_TYP int,
    AUF_PAT_ID int,
    AUF_PAT_NACHNAME varchar(255),
    AUF_PAT_VORNAME varchar(255),
    AUF_PAT_GEBURTSDATUM timestamp(3),
    AUF_PAT_GESCHLECHT varchar(1),
    AUF_DATUM timestamp(3),
    AUF_BEGINN timestamp(3),
    AUF_ANZAHL int,
    AUF_BISHER int,
    AUF_OFFEN int,
    AUF_LEISTUNGEN varchar(1000),
    AUF_HAUSBESUCH boolean,
    AUF_TAR_ID int,
    AUF_TAR_KURZ varchar(255),
    AUF_STATUS varchar(20),
    AUF_BLANKO boolean,
    AUF_BLANKO_EXTERN boolean,
    AUF_BLANKO_GELB int,
    AUF_BLANKO_ROT int,
    AUF_DRINGLICH boolean,
    AUF_ENTLASS boolean,
    AUF_EXTERN int,
    AUF_FREQUENZART varchar(20),
    AUF_FREQUENZVON int,
    AUF_FREQUENZBIS int,
    AUF_PRIVAT boolean,
    AUF_VORANSCHLAG numeric(19,4),
    AUF_WEGEZEIT int,
    AUF_ZUZAHLUNG numeric(19,4),
    AUF_ZUZ_BETRAG numeric(19,4),
    AUF_ZUZ_STATUS int,
    AUF_ANM_ID int,
    AUF_TIMESTAMP timestamp(3) default localtimestamp
);
