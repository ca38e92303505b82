-- UDF_FILL_SERIE_INIT (PostgreSQL, for the SQL Server stand-in): 020 MainModule.SerienVerlaengern
-- reads the series to extend at the start (SER_ID, SER_MAXBEGINN, SER_SMS): series that are not
-- deleted or discontinued, have no end before their last appointment, and whose last appointment
-- (SER_MAXBEGINN) lies less than the appointment horizon (ST_AUSWAHL Global/TerminHorizont, 42
-- days) after @datum (text, as MainModule passes it: dd.MM.yyyy or ISO). Each is then passed to PRC_INIT_SERIE.
drop function if exists UDF_FILL_SERIE_INIT;
create function UDF_FILL_SERIE_INIT(p_datum varchar)
returns table (SER_ID int, SER_MAXBEGINN timestamp, SER_SMS int)
language plpgsql stable as $$
begin
    return query
    select s.SER_ID, s.SER_MAXBEGINN, s.SER_SMS
    from ST_SERIE s
    where coalesce(s.SER_STATUS, '') <> 'GELOESCHT'
      and s.SER_ABGESETZT is null
      and s.SER_MAXBEGINN is not null
      and (s.SER_ENDE is null or s.SER_ENDE > s.SER_MAXBEGINN)
      and s.SER_MAXBEGINN < tsql_todate(p_datum, case when p_datum like '%.%.%' then 104 end) + make_interval(days => coalesce(
            (select nullif(a.AUS_WERT, '')::int from ST_AUSWAHL a
             where a.AUS_GRUPPE = 'Global' and a.AUS_NAME = 'TerminHorizont' limit 1), 42))
    order by s.SER_ID;
end $$;
