-- UDF_GET_URLAUBSUEBERSICHT (PostgreSQL, for the SQL Server stand-in): the leave of every active employee
-- for 020 UrlaubTimeLineForm and 002 DbUrlaub.MAOverview: the rows of UDF_GET_URLAUBSTERMINE with
-- MIT_KURZ and MIT_NAME, of the year p_jahr (0: all years).
drop function if exists UDF_GET_URLAUBSUEBERSICHT;
create function UDF_GET_URLAUBSUEBERSICHT(p_jahr int)
returns table(MIT_ID int, MIT_KURZ varchar, MIT_NAME varchar, URT_ID int, URT_TER_ID int, URT_VON timestamp, URT_BIS timestamp,
              URT_TEXT text, URT_TAGE int, URT_BJAHR int)
language sql stable as $$
    select m.MIT_ID, m.MIT_KURZ,
           (coalesce(m.MIT_NACHNAME, '') || case when coalesce(m.MIT_VORNAME, '') <> '' then ', ' || m.MIT_VORNAME else '' end)::varchar,
           u.URT_ID, u.URT_TER_ID, u.URT_VON, u.URT_BIS, u.URT_TEXT, u.URT_TAGE, u.URT_BJAHR
    from ST_MITARBEITER m cross join lateral UDF_GET_URLAUBSTERMINE(m.MIT_ID, p_jahr, false, false) u
    where coalesce(m.MIT_STATUS, 'A') <> 'D'
    order by 3, u.URT_VON;
$$;
