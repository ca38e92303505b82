-- PRC_INSERT_TARIF_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 002 DbTarifLeistung gives the
-- service @lei_id or the service group @lgr_id the number @nummer in the tariff @tar_id (an earlier
-- number of that pair is replaced); returns the row's id negated. @preis has no column.
drop function if exists PRC_INSERT_TARIF_LEISTUNG;
create function PRC_INSERT_TARIF_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    tar_id int default null,
    lei_id int default null,
    lgr_id int default null,
    nummer varchar default null,
    preis numeric default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    lei_id := nullif(lei_id, 0);
    lgr_id := nullif(lgr_id, 0);
    select l.TLE_ID into v_id from ST_TARIF_LEISTUNG l
    where l.TLE_TAR_ID = tar_id and l.TLE_LEI_ID is not distinct from lei_id and l.TLE_LGR_ID is not distinct from lgr_id
    order by l.TLE_ID limit 1;
    if v_id is null then
        insert into ST_TARIF_LEISTUNG (TLE_TAR_ID, TLE_TAR_KURZ, TLE_LEI_ID, TLE_LEI_KURZ, TLE_LGR_ID, TLE_LGR_KURZ, TLE_NUMMER)
        values (tar_id, (select t.TAR_KURZ from ST_TARIF t where t.TAR_ID = tar_id),
                lei_id, (select x.LEI_KURZ from ST_LEISTUNG x where x.LEI_ID = lei_id),
                lgr_id, (select g.LGR_KURZ from ST_LEISTUNGSGRUPPE g where g.LGR_ID = lgr_id), nummer)
        returning TLE_ID into v_id;
    else
        update ST_TARIF_LEISTUNG l set TLE_NUMMER = nummer where l.TLE_ID = v_id;
    end if;
    return -v_id;
end $$;
