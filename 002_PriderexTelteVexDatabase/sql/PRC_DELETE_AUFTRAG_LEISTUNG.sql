-- PRC_DELETE_AUFTRAG_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 AuftragTask removes the
-- service @ale_id from its prescription. With nothing planned the row goes (kept in
-- ST_AUFTRAG_LEISTUNG_DELETED); with appointments planned it is shrunk to what is planned (ALE_ANZAHL
-- minus ALE_OFFEN, nothing open). The prescription is recounted.
drop function if exists PRC_DELETE_AUFTRAG_LEISTUNG;
create function PRC_DELETE_AUFTRAG_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ale_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    l ST_AUFTRAG_LEISTUNG%rowtype;
begin
    select * into l from ST_AUFTRAG_LEISTUNG x where x.ALE_ID = ale_id;
    if l.ALE_ID is null then
        return 0;
    end if;
    if coalesce(l.ALE_OFFEN, 0) >= coalesce(l.ALE_ANZAHL, 0) then
        insert into ST_AUFTRAG_LEISTUNG_DELETED (ALE_ID, ALE_AUF_ID, ALE_AUF_NUMMER, ALE_LEI_ID, ALE_LEI_KURZ, ALE_LGR_ID, ALE_LGR_KURZ,
            ALE_ANZAHL, ALE_DAUER, ALE_FOLGE, ALE_FREQUENZVON, ALE_FREQUENZBIS, ALE_VORRANGIG, ALE_OFFEN, ALE_BLANKO_EXTERN,
            ALE_BLANKO_INTERVALLE, ALE_REF_ID, ALE_REF_KURZ, ALE_REF_NAME, ALE_REF_TYP)
        values (l.ALE_ID, l.ALE_AUF_ID, l.ALE_AUF_NUMMER, l.ALE_LEI_ID, l.ALE_LEI_KURZ, l.ALE_LGR_ID, l.ALE_LGR_KURZ,
            l.ALE_ANZAHL, l.ALE_DAUER, l.ALE_FOLGE, l.ALE_FREQUENZVON, l.ALE_FREQUENZBIS, l.ALE_VORRANGIG, l.ALE_OFFEN, l.ALE_BLANKO_EXTERN,
            l.ALE_BLANKO_INTERVALLE, l.ALE_REF_ID, l.ALE_REF_KURZ, l.ALE_REF_NAME, l.ALE_REF_TYP);
        delete from ST_AUFTRAG_LEISTUNG x where x.ALE_ID = ale_id;
    else
        update ST_AUFTRAG_LEISTUNG x set ALE_ANZAHL = coalesce(x.ALE_ANZAHL, 0) - coalesce(x.ALE_OFFEN, 0), ALE_OFFEN = 0
        where x.ALE_ID = ale_id;
    end if;
    perform PRC_RECALC_AUFTRAG(anm_id => HLP_ANMELDUNG(ben_kurz, anm_zeit), id => l.ALE_AUF_ID);
    return 0;
end $$;
