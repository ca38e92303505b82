-- PRC_CLEAR_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog removes the services of
-- the prescription @id before it writes them again (PRC_INSERT_AUFTRAG_LEISTUNG); the removed rows are
-- kept in ST_AUFTRAG_LEISTUNG_DELETED.
drop function if exists PRC_CLEAR_AUFTRAG;
create function PRC_CLEAR_AUFTRAG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    insert into ST_AUFTRAG_LEISTUNG_DELETED (ALE_ID, ALE_AUF_ID, ALE_AUF_NUMMER, ALE_LEI_ID, ALE_LEI_KURZ, ALE_LGR_ID, ALE_LGR_KURZ,
        ALE_ANZAHL, ALE_DAUER, ALE_FOLGE, ALE_FREQUENZVON, ALE_FREQUENZBIS, ALE_VORRANGIG, ALE_OFFEN, ALE_BLANKO_EXTERN,
        ALE_BLANKO_INTERVALLE, ALE_REF_ID, ALE_REF_KURZ, ALE_REF_NAME, ALE_REF_TYP)
    select l.ALE_ID, l.ALE_AUF_ID, l.ALE_AUF_NUMMER, l.ALE_LEI_ID, l.ALE_LEI_KURZ, l.ALE_LGR_ID, l.ALE_LGR_KURZ,
        l.ALE_ANZAHL, l.ALE_DAUER, l.ALE_FOLGE, l.ALE_FREQUENZVON, l.ALE_FREQUENZBIS, l.ALE_VORRANGIG, l.ALE_OFFEN, l.ALE_BLANKO_EXTERN,
        l.ALE_BLANKO_INTERVALLE, l.ALE_REF_ID, l.ALE_REF_KURZ, l.ALE_REF_NAME, l.ALE_REF_TYP
    from ST_AUFTRAG_LEISTUNG l where l.ALE_AUF_ID = id;
    delete from ST_AUFTRAG_LEISTUNG l where l.ALE_AUF_ID = id;
    return 0;
end $$;
