-- PRC_INSERT_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 LeistungDialog.Insert. Inserts an
-- active service (duration @dauer, Berufsgruppe @ber_id, Raumgruppe @rgr_id, Gerätegruppe @ggr_id)
-- and returns its id negated; its employee, room and device lists are filled as for
-- PRC_CHECK_LEISTUNG_* (HLP_LEISTUNG_RESSOURCE).
drop function if exists PRC_INSERT_LEISTUNG;
create function PRC_INSERT_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kurz varchar default null,
    name varchar default null,
    dauer int default null,
    vorbereitung boolean default false,
    nachbereitung boolean default false,
    hausbesuch boolean default false,
    ber_id int default null,
    rgr_id int default null,
    ggr_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_LEISTUNG (LEI_GUID, LEI_KURZ, LEI_NAME, LEI_DAUER, LEI_VORBEREITUNG, LEI_NACHBEREITUNG, LEI_HAUSBESUCH,
        LEI_BER_ID, LEI_RGR_ID, LEI_GGR_ID, LEI_BLANKO, LEI_EINMALIG, LEI_STATUS, LEI_ANM_ID, LEI_TIMESTAMP, Modified)
    values (gen_random_uuid(), kurz, name, dauer, coalesce(vorbereitung, false), coalesce(nachbereitung, false), coalesce(hausbesuch, false),
        ber_id, rgr_id, ggr_id, false, 0, 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp, 0)
    returning LEI_ID into v_id;
    perform HLP_LEISTUNG_RESSOURCE(v_id, true);
    return -v_id;
end $$;
