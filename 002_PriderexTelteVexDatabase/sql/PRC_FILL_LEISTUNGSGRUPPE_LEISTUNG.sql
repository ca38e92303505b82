-- PRC_FILL_LEISTUNGSGRUPPE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog and
-- GruppeDialog read the services of the service group @lgr_id in their order, with the service's
-- own columns (LEI_*) and as LGL_LEI_NAME, _DAUER, _HAUSBESUCH, _EINMALIG, _VORBEREITUNG, _NACHBEREITUNG
-- (LeistungsgruppeDialog's list; AuftragDialog and GruppeDialog resolve a group into its services).
drop function if exists PRC_FILL_LEISTUNGSGRUPPE_LEISTUNG;
create function PRC_FILL_LEISTUNGSGRUPPE_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    lgr_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select x.*, l.LEI_NAME as LGL_LEI_NAME, l.LEI_DAUER as LGL_LEI_DAUER, l.LEI_HAUSBESUCH as LGL_LEI_HAUSBESUCH,
                      l.LEI_EINMALIG as LGL_LEI_EINMALIG, l.LEI_VORBEREITUNG as LGL_LEI_VORBEREITUNG,
                      l.LEI_NACHBEREITUNG as LGL_LEI_NACHBEREITUNG, l.*
               from ST_LEISTUNGSGRUPPE_LEISTUNG x left join ST_LEISTUNG l on l.LEI_ID = x.LGL_LEI_ID
               where x.LGL_LGR_ID = lgr_id
               order by x.LGL_FOLGE, x.LGL_ID;
    return next c;
end $$;
