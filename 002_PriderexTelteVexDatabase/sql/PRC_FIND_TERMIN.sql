-- PRC_FIND_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 TerminSearchDialog searches free
-- times (table SUCHE) for the service or service group of GUID @guid (LEI_GUID or LGR_GUID; a
-- group's services one after the other) from @beginn within @horizont days (HLP_FIND_TERMIN).
-- @anzahl, @dauer and @hausbesuch as the caller passes them. ID numbers the rows (the grid's key);
-- the dialog adds the column Selected itself.
drop function if exists PRC_FIND_TERMIN;
create function PRC_FIND_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, guid varchar default null,
    beginn timestamp default null, dauer int default null, anzahl int default null,
    hausbesuch boolean default null, horizont int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_lgr int := (select g.LGR_ID from ST_LEISTUNGSGRUPPE g where g.LGR_GUID::text = lower(guid) limit 1);
    v_leis int[];
begin
    if v_lgr is not null then
        v_leis := array(select x.LGL_LEI_ID from ST_LEISTUNGSGRUPPE_LEISTUNG x where x.LGL_LGR_ID = v_lgr order by x.LGL_FOLGE, x.LGL_ID);
    else
        v_leis := array(select l.LEI_ID from ST_LEISTUNG l where l.LEI_GUID::text = lower(guid) limit 1);
    end if;
    open c for select row_number() over (order by f.TREFFER, f.FOLGE)::int as ID, f.TREFFER, f.FOLGE, f.TER_DATUM, f.TER_BEGINN, f.TER_ENDE, f.TER_DAUER,
                      coalesce(v_lgr, f.LGR_ID) as LGR_ID, f.LEI_ID, f.LEI_KURZ, f.TER_MIT_ID, f.TER_MIT_KURZ,
                      f.TER_RAU_ID, f.TER_GER_ID
               from HLP_FIND_TERMIN(v_leis, beginn, dauer, horizont, null, 20) f;
    return next c;
end $$;
