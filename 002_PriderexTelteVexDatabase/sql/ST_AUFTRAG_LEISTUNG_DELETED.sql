-- Tabelle ST_AUFTRAG_LEISTUNG_DELETED (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- 020 AuftragDialog reads its rows for a locked prescription and adds to them (in memory) a line removed
-- there, with its ALE_DAUER ("variabel" for a group), ALE_LEI_VORBEREITUNG and ALE_LGR_VARIABEL.
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_AUFTRAG_LEISTUNG_DELETED;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_AUFTRAG_LEISTUNG_DELETED';

create table if not exists ST_AUFTRAG_LEISTUNG_DELETED (
    ALE_ID int,
    ALE_AUF_ID int,
    ALE_AUF_NUMMER varchar(50),
    ALE_LEI_ID int,
    ALE_LEI_KURZ varchar(255),
    ALE_LGR_ID int,
    ALE_LGR_KURZ varchar(255),
    ALE_ANZAHL int,
    ALE_DAUER varchar(255),
    ALE_FOLGE int,
    ALE_FREQUENZVON int,
    ALE_FREQUENZBIS int,
    ALE_VORRANGIG boolean,
    ALE_OFFEN int,
    ALE_BLANKO_EXTERN boolean,
    ALE_BLANKO_INTERVALLE int,
    ALE_REF_ID int,
    ALE_REF_KURZ varchar(255),
    ALE_REF_NAME varchar(255),
    ALE_REF_TYP int,
    ALE_LEI_VORBEREITUNG boolean,
    ALE_LGR_VARIABEL boolean,
    ALE_TIMESTAMP timestamp(3) default localtimestamp
);
