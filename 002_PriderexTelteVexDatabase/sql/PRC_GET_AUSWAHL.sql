-- PRC_GET_AUSWAHL (PostgreSQL, for the SQL Server stand-in): 002 DbSetting.Read. Returns the
-- ST_AUSWAHL row of @gruppe/@name (DbSetting reads AUS_TEXT, else AUS_WERT); no row means the
-- caller keeps its default.
drop function if exists PRC_GET_AUSWAHL;
create function PRC_GET_AUSWAHL(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    gruppe varchar default null,
    name varchar default null) returns setof refcursor
language plpgsql as $$
declare
    c refcursor;
begin
    open c for select * from ST_AUSWAHL a
               where a.AUS_GRUPPE = gruppe and a.AUS_NAME = name
               order by a.AUS_FOLGE, a.AUS_ID;
    return next c;
end $$;
