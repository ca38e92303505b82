-- UDF_PARSE_SERIE_INFO (PostgreSQL, for the SQL Server stand-in): 002 DbSerie reads per series
-- @ser_id its SER_GUID, pattern (MUSTER), DAUER_TYP (Modus of the pattern: 2 = a number of
-- dates), LAST_TERMIN (begin of its last appointment that is not deleted) and ANZ_TERMINE (how
-- many dates of a Modus-2 series are still missing: Anzahl minus the dates booked that are not
-- cancelled, missed or deleted, else 0).
drop function if exists UDF_PARSE_SERIE_INFO;
create function UDF_PARSE_SERIE_INFO(p_ser_id int)
returns table (SER_ID int, SER_GUID uuid, MUSTER varchar, DAUER_TYP int, LAST_TERMIN timestamp, ANZ_TERMINE int)
language sql stable as $$
    select s.SER_ID, s.SER_GUID, s.SER_MUSTER::varchar,
        coalesce(nullif(split_part(split_part(s.SER_MUSTER, ';', 3), ',', 1), '')::int, 1),
        (select max(t.TER_BEGINN) from ST_TERMIN t where t.TER_SER_ID = s.SER_ID and coalesce(t.TER_DELETED, 0) <> 1)::timestamp,
        case when split_part(split_part(s.SER_MUSTER, ';', 3), ',', 1) = '2'
             then greatest(coalesce(nullif(split_part(split_part(s.SER_MUSTER, ';', 3), ',', 2), '')::int, 0)
                  - (select count(distinct coalesce(t.TER_GUID, t.TER_ATGUID)) from ST_TERMIN t
                     where t.TER_SER_ID = s.SER_ID and coalesce(t.TER_DELETED, 0) <> 1
                       and coalesce(t.TER_STATUS, '') not in ('ABGESAGT', 'AUSGEFALLEN', 'GELOESCHT'))::int, 0)
             else 0 end
    from ST_SERIE s where s.SER_ID = p_ser_id
$$;
