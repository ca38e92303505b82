-- PRC_FIND_TERMIN_MULTI (PostgreSQL, for the SQL Server stand-in): 020 PatientTerminSearchDialog
-- searches free times (table SUCHE) for the services and service groups whose GUIDs the list
-- @guid holds, one after the other, from @beginn: every one within @horizont days, with employee @mit_id
-- when given (HLP_FIND_TERMIN); each row keeps the service group it came from (LGR_ID). @anzahl,
-- @hausbesuch and @wegezeit as the caller passes them. ID numbers the rows (the grid's key); the
-- dialog adds the column Selected itself.
drop function if exists PRC_FIND_TERMIN_MULTI;
create function PRC_FIND_TERMIN_MULTI(
    ben_kurz varchar default null, anm_zeit varchar default null, guid varchar default null,
    beginn timestamp default null, dauer int default null, anzahl int default null,
    hausbesuch boolean default null, wegezeit int default null, horizont int default null,
    mit_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_leis int[];
    v_lgrs int[];
begin
    select array_agg(x.id order by x.pos, x.folge), array_agg(x.lgr order by x.pos, x.folge) into v_leis, v_lgrs from (
        select l.LEI_ID as id, null::int as lgr, strpos(lower(guid), l.LEI_GUID::text) as pos, 0 as folge from ST_LEISTUNG l
        where strpos(lower(guid), l.LEI_GUID::text) > 0
        union all
        select x.LGL_LEI_ID, g.LGR_ID, strpos(lower(guid), g.LGR_GUID::text), x.LGL_FOLGE
        from ST_LEISTUNGSGRUPPE g join ST_LEISTUNGSGRUPPE_LEISTUNG x on x.LGL_LGR_ID = g.LGR_ID
        where strpos(lower(guid), g.LGR_GUID::text) > 0) x;
    open c for select row_number() over (order by f.TREFFER, f.FOLGE)::int as ID, f.TREFFER, f.FOLGE, f.TER_DATUM,
                      f.TER_BEGINN, f.TER_ENDE, f.TER_DAUER, v_lgrs[f.FOLGE] as LGR_ID, f.LEI_ID, f.LEI_KURZ, f.TER_MIT_ID, f.TER_MIT_KURZ,
                      f.TER_RAU_ID, f.TER_GER_ID
               from HLP_FIND_TERMIN(v_leis, beginn, dauer, horizont, mit_id, null) f;
    return next c;
end $$;
