-- PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 LeistungsgruppeDialog
-- adds the service @lei_id (@anzahl times, position @folge) to the group @lgr_id; returns the row's id
-- negated.
drop function if exists PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG;
create function PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    lgr_id int default null,
    lei_id int default null,
    anzahl int default null,
    folge int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_LEISTUNGSGRUPPE_LEISTUNG (LGL_LGR_ID, LGL_LGR_KURZ, LGL_LEI_ID, LGL_LEI_KURZ, LGL_ANZAHL, LGL_FOLGE)
    values (lgr_id, (select g.LGR_KURZ from ST_LEISTUNGSGRUPPE g where g.LGR_ID = lgr_id),
            lei_id, (select l.LEI_KURZ from ST_LEISTUNG l where l.LEI_ID = lei_id), anzahl, folge)
    returning LGL_ID into v_id;
    return -v_id;
end $$;
