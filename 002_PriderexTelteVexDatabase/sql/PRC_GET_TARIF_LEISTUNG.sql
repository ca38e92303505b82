-- PRC_GET_TARIF_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 014 XmlAuftrag reads (ExecuteScalar)
-- the number of a prescription's service in the tariff @tar_id: that of the service group @lgr_id
-- when it has one there, else that of the service @lei_id.
drop function if exists PRC_GET_TARIF_LEISTUNG;
create function PRC_GET_TARIF_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    tar_id int default null,
    lei_id int default null,
    lgr_id int default null) returns table(TLE_NUMMER varchar)
language sql stable as $$
    select coalesce(UDF_TARIF_LEISTUNG_NUMMER(tar_id, null, nullif(lgr_id, 0)), UDF_TARIF_LEISTUNG_NUMMER(tar_id, lei_id, null));
$$;
