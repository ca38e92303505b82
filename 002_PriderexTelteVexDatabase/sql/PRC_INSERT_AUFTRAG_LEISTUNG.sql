-- PRC_INSERT_AUFTRAG_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog and 014
-- XmlAuftrag add a service to the prescription @auf_id: @ref_id is a service (@typ 1) or a service
-- group (@typ 2); @lgr_id names the group a single service came from. Returns the row's id negated
-- and recounts the prescription. 014's @unzip has no column.
drop function if exists PRC_INSERT_AUFTRAG_LEISTUNG;
create function PRC_INSERT_AUFTRAG_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    auf_id int default null,
    typ int default 1,
    ref_id int default null,
    folge int default null,
    dauer int default null,
    anzahl int default null,
    frequenzvon int default null,
    frequenzbis int default null,
    offen int default null,
    lgr_id int default null,
    vorrangig boolean default false,
    blanko_intervalle int default null,
    blanko_extern int default null,
    unzip int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
    v_lei_id int := case when coalesce(typ, 1) = 1 then ref_id end;
    v_lgr_id int := case when typ = 2 then ref_id else nullif(lgr_id, 0) end;
begin
    insert into ST_AUFTRAG_LEISTUNG (ALE_AUF_ID, ALE_AUF_NUMMER, ALE_LEI_ID, ALE_LEI_KURZ, ALE_LGR_ID, ALE_LGR_KURZ, ALE_ANZAHL,
        ALE_DAUER, ALE_FOLGE, ALE_FREQUENZVON, ALE_FREQUENZBIS, ALE_VORRANGIG, ALE_OFFEN, ALE_BLANKO_EXTERN, ALE_BLANKO_INTERVALLE,
        ALE_REF_ID, ALE_REF_KURZ, ALE_REF_NAME, ALE_REF_TYP)
    select auf_id, (select a.AUF_NUMMER from ST_AUFTRAG a where a.AUF_ID = auf_id),
        v_lei_id, (select l.LEI_KURZ from ST_LEISTUNG l where l.LEI_ID = v_lei_id),
        v_lgr_id, (select g.LGR_KURZ from ST_LEISTUNGSGRUPPE g where g.LGR_ID = v_lgr_id),
        anzahl, dauer, folge, frequenzvon, frequenzbis, coalesce(vorrangig, false), coalesce(offen, anzahl),
        coalesce(blanko_extern, 0) <> 0, blanko_intervalle, ref_id,
        case when typ = 2 then (select g.LGR_KURZ from ST_LEISTUNGSGRUPPE g where g.LGR_ID = ref_id)
             else (select l.LEI_KURZ from ST_LEISTUNG l where l.LEI_ID = ref_id) end,
        case when typ = 2 then (select g.LGR_NAME from ST_LEISTUNGSGRUPPE g where g.LGR_ID = ref_id)
             else (select l.LEI_NAME from ST_LEISTUNG l where l.LEI_ID = ref_id) end,
        coalesce(typ, 1)
    returning ALE_ID into v_id;
    perform PRC_RECALC_AUFTRAG(anm_id => HLP_ANMELDUNG(ben_kurz, anm_zeit), id => auf_id);
    return -v_id;
end $$;
