-- PRC_UPDATE_TARIF (PostgreSQL, for the SQL Server stand-in): 020 TarifDialog and 014 XmlTarif write the
-- tariff @id; its short name is carried into patients, prescriptions and the tariff's services.
drop function if exists PRC_UPDATE_TARIF;
create function PRC_UPDATE_TARIF(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    privat boolean default false,
    text varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TARIF t set TAR_KURZ = kurz, TAR_NAME = name, TAR_PRIVAT = coalesce(privat, false), TAR_TEXT = text,
        TAR_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), TAR_TIMESTAMP = localtimestamp
    where t.TAR_ID = id;
    update ST_PATIENT p set PAT_TAR_KURZ = kurz where p.PAT_TAR_ID = id;
    update ST_AUFTRAG a set AUF_TAR_KURZ = kurz where a.AUF_TAR_ID = id;
    update ST_TARIF_LEISTUNG l set TLE_TAR_KURZ = kurz where l.TLE_TAR_ID = id;
    return 0;
end $$;
