-- PRC_UPDATE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 LeistungDialog.Update stores the
-- service @id and brings its employee, room and device lists in line (HLP_LEISTUNG_RESSOURCE).
drop function if exists PRC_UPDATE_LEISTUNG;
create function PRC_UPDATE_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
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
begin
    update ST_LEISTUNG l
    set LEI_KURZ = kurz, LEI_NAME = name, LEI_DAUER = dauer, LEI_VORBEREITUNG = coalesce(vorbereitung, false),
        LEI_NACHBEREITUNG = coalesce(nachbereitung, false), LEI_HAUSBESUCH = coalesce(hausbesuch, false),
        LEI_BER_ID = ber_id, LEI_RGR_ID = rgr_id, LEI_GGR_ID = ggr_id,
        LEI_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), LEI_TIMESTAMP = localtimestamp, Modified = 1
    where l.LEI_ID = id;
    perform HLP_LEISTUNG_RESSOURCE(id, true);
    return 0;
end $$;
