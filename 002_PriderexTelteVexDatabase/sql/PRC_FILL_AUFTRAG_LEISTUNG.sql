-- PRC_FILL_AUFTRAG_LEISTUNG (PostgreSQL, for the SQL Server stand-in): the services of the prescription
-- @auf_id for 020 AuftragDialog and PatientTerminSearchDialog and 014 XmlAuftrag (ST_AUFTRAG_LEISTUNG
-- with the service's flags ALE_LEI_HAUSBESUCH/VORBEREITUNG/NACHBEREITUNG/EINMALIG and the group's
-- ALE_LGR_VARIABEL), in their order. ALE_DAUER comes as text, "variabel" for a group row (ALE_REF_TYP 2),
-- as AuftragDialog shows, keeps from editing and saves such a row again (typ 2, no duration).
drop function if exists PRC_FILL_AUFTRAG_LEISTUNG;
create function PRC_FILL_AUFTRAG_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    auf_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select l.ALE_ID, l.ALE_AUF_ID, l.ALE_AUF_NUMMER, l.ALE_LEI_ID, l.ALE_LEI_KURZ, l.ALE_LGR_ID, l.ALE_LGR_KURZ, l.ALE_ANZAHL,
                      case when l.ALE_REF_TYP = 2 then 'variabel' else l.ALE_DAUER::varchar end as ALE_DAUER, l.ALE_FOLGE, l.ALE_FREQUENZVON,
                      l.ALE_FREQUENZBIS, l.ALE_VORRANGIG, l.ALE_OFFEN, l.ALE_BLANKO_EXTERN, l.ALE_BLANKO_INTERVALLE, l.ALE_REF_ID, l.ALE_REF_KURZ,
                      l.ALE_REF_NAME, l.ALE_REF_TYP, x.LEI_HAUSBESUCH as ALE_LEI_HAUSBESUCH, x.LEI_VORBEREITUNG as ALE_LEI_VORBEREITUNG,
                      x.LEI_NACHBEREITUNG as ALE_LEI_NACHBEREITUNG, x.LEI_EINMALIG as ALE_LEI_EINMALIG, g.LGR_VARIABEL as ALE_LGR_VARIABEL
               from ST_AUFTRAG_LEISTUNG l
               left join ST_LEISTUNG x on x.LEI_ID = l.ALE_LEI_ID
               left join ST_LEISTUNGSGRUPPE g on g.LGR_ID = l.ALE_LGR_ID
               where l.ALE_AUF_ID = auf_id
               order by l.ALE_FOLGE, l.ALE_ID;
    return next c;
end $$;
