-- PRC_GET_LEISTUNG_NUMMER (PostgreSQL, for the SQL Server stand-in): 014 XmlAuftrag reads the column
-- NUMMER for an appointment: the tariff number (tariff @tar_id) of the service @ref_id (@typ 1) or of
-- the service group @ref_id (@typ 2; without its own number, the numbers of its services joined by
-- commas). No row when there is none.
drop function if exists PRC_GET_LEISTUNG_NUMMER;
create function PRC_GET_LEISTUNG_NUMMER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    tar_id int default null,
    ref_id varchar default null,
    typ int default 1) returns table(NUMMER varchar)
language plpgsql stable as $$
#variable_conflict use_variable
declare
    v_ref int := nullif(ref_id, '')::int;
    v_nummer varchar;
begin
    if coalesce(typ, 1) = 2 then
        v_nummer := coalesce(UDF_TARIF_LEISTUNG_NUMMER(tar_id, null, v_ref),
            (select string_agg(UDF_TARIF_LEISTUNG_NUMMER(tar_id, x.LGL_LEI_ID, null), ',' order by x.LGL_FOLGE, x.LGL_ID)
             from ST_LEISTUNGSGRUPPE_LEISTUNG x where x.LGL_LGR_ID = v_ref));
    else
        v_nummer := UDF_TARIF_LEISTUNG_NUMMER(tar_id, v_ref, null);
    end if;
    if v_nummer is not null then
        return query select v_nummer;
    end if;
end $$;
