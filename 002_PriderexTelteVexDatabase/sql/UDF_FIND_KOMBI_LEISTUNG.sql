-- UDF_FIND_KOMBI_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 014 XmlAuftrag asks for the
-- combination service of tariff @TarifId whose tariff numbers (at least two ST_TARIF_LEISTUNG
-- rows) all appear in @TaskString ("n1|n2|..."); the one with most numbers, else 0.
drop function if exists UDF_FIND_KOMBI_LEISTUNG;
create function UDF_FIND_KOMBI_LEISTUNG(p_taskstring varchar, p_tarifid int) returns int
language sql stable as $$
    select coalesce((select t.TLE_LEI_ID from ST_TARIF_LEISTUNG t
                     where t.TLE_TAR_ID = p_tarifid and t.TLE_LEI_ID is not null
                     group by t.TLE_LEI_ID
                     having count(*) >= 2
                        and bool_and(('|' || coalesce(p_taskstring, '') || '|') like ('%|' || t.TLE_NUMMER || '|%'))
                     order by count(*) desc, t.TLE_LEI_ID limit 1), 0)
$$;
