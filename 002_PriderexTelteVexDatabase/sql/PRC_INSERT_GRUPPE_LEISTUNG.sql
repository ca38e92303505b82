-- PRC_INSERT_GRUPPE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog adds a
-- service (@typ 1 single service @ref_id, else service group) of group @gru_id at place @folge.
drop function if exists PRC_INSERT_GRUPPE_LEISTUNG;
create function PRC_INSERT_GRUPPE_LEISTUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    typ int default null, ref_id int default null, folge int default null, dauer int default null,
    lgr_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_GRUPPE_LEISTUNG (GRL_GRU_ID, GRL_LGR_ID, GRL_LGR_KURZ, GRL_LEI_KURZ, GRL_LEI_VORBEREITUNG,
        GRL_DAUER, GRL_FOLGE, GRL_REF_ID, GRL_REF_KURZ, GRL_REF_NAME, GRL_REF_TYP)
    select gru_id, nullif(lgr_id, 0), (select g.LGR_KURZ from ST_LEISTUNGSGRUPPE g where g.LGR_ID = lgr_id),
        l.LEI_KURZ, l.LEI_VORBEREITUNG, coalesce(dauer, l.LEI_DAUER), folge, ref_id,
        coalesce(l.LEI_KURZ, lg.LGR_KURZ), coalesce(l.LEI_NAME, lg.LGR_NAME), typ
    from (select 1) x
    left join ST_LEISTUNG l on coalesce(typ, 1) = 1 and l.LEI_ID = ref_id
    left join ST_LEISTUNGSGRUPPE lg on coalesce(typ, 1) <> 1 and lg.LGR_ID = ref_id
    returning GRL_ID into v_id;
    retvalue := -v_id;
end $$;
