-- UDF_TARIF_LEISTUNG_NUMMER (PostgreSQL, for the SQL Server stand-in): 014 XmlAuftrag's queries read the
-- number (TLE_NUMMER) of the service p_lei_id, or of the service group p_lgr_id, in the tariff p_tar_id.
drop function if exists UDF_TARIF_LEISTUNG_NUMMER;
create function UDF_TARIF_LEISTUNG_NUMMER(p_tar_id int, p_lei_id int, p_lgr_id int) returns varchar
language sql stable as $$
    select l.TLE_NUMMER from ST_TARIF_LEISTUNG l
    where l.TLE_TAR_ID = p_tar_id
      and ((p_lei_id is not null and l.TLE_LEI_ID = p_lei_id) or (p_lei_id is null and p_lgr_id is not null and l.TLE_LGR_ID = p_lgr_id))
    order by l.TLE_ID limit 1;
$$;
