-- UDF_PARSE_SERIE_MUSTER (PostgreSQL, for the SQL Server stand-in): 002 DbSerie.LoadData reads the
-- parts of the pattern of series @ser_id; SER_DAUERSCHRITT is the number of dates of a series that
-- ends after a number of dates (Modus 2).
drop function if exists UDF_PARSE_SERIE_MUSTER;
create function UDF_PARSE_SERIE_MUSTER(p_ser_id int)
returns table (SER_ID int, SER_ZEIT varchar, SER_DAUER int, SER_STATUS varchar, SER_GANZTAEGIG int,
               SER_ART varchar, SER_INTERVALL int, SER_DETAIL varchar, SER_STARTDATUM timestamp,
               SER_DAUERTYP int, SER_DAUERSCHRITT int, SER_ENDDATUM timestamp)
language sql stable as $$
    select s.SER_ID,
        split_part(split_part(s.SER_MUSTER, ';', 1), ',', 1)::varchar,
        nullif(split_part(split_part(s.SER_MUSTER, ';', 1), ',', 2), '')::int,
        split_part(split_part(s.SER_MUSTER, ';', 1), ',', 3)::varchar,
        nullif(split_part(split_part(s.SER_MUSTER, ';', 1), ',', 4), '')::int,
        split_part(split_part(s.SER_MUSTER, ';', 2), ',', 1)::varchar,
        nullif(split_part(split_part(s.SER_MUSTER, ';', 2), ',', 2), '')::int,
        split_part(split_part(s.SER_MUSTER, ';', 2), ',', 3)::varchar,
        to_date(nullif(split_part(split_part(s.SER_MUSTER, ';', 2), ',', 4), ''), 'YYYYMMDD')::timestamp,
        nullif(split_part(split_part(s.SER_MUSTER, ';', 3), ',', 1), '')::int,
        nullif(split_part(split_part(s.SER_MUSTER, ';', 3), ',', 2), '')::int,
        to_date(nullif(split_part(split_part(s.SER_MUSTER, ';', 3), ',', 3), ''), 'YYYYMMDD')::timestamp
    from ST_SERIE s where s.SER_ID = p_ser_id
$$;
