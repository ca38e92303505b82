-- UDF_GET_URLAUBSTERMINE (PostgreSQL, for the SQL Server stand-in): the leave of the employee p_mit_id
-- for 002 DbUrlaub and 020 MitarbeiterDialog. Leave is stored a day at a time (appointments of type 6,
-- PRC_INSERT_URLAUB); days that follow one another make one leave. Columns URT_ID/URT_TER_ID (its
-- first appointment), URT_VON (first day), URT_BIS (last day), URT_TEXT, URT_TAGE (working days) and
-- URT_BJAHR (the year whose allowance it uses: the year before when that year's leave has not expired
-- on the first day and was not used up, else the year of the first day). p_alle_termine gives every
-- year; otherwise the year p_jahr (0: all), by the first day or, with p_als_buchungsjahr, by URT_BJAHR.
drop function if exists UDF_GET_URLAUBSTERMINE;
create function UDF_GET_URLAUBSTERMINE(p_mit_id int, p_jahr int, p_alle_termine boolean, p_als_buchungsjahr boolean)
returns table(URT_ID int, URT_TER_ID int, MIT_ID int, URT_VON timestamp, URT_BIS timestamp, URT_TEXT text, URT_TAGE int, URT_BJAHR int)
language sql stable as $$
    select u.* from (
        select min(d.TER_ID), min(d.TER_ID), p_mit_id, min(d.tag), max(d.tag), (array_agg(d.TER_TEXT order by d.tag, d.TER_ID))[1],
               (count(distinct d.tag) filter (where UDF_GET_RESSOURCE_ZEIT_URLAUB(d.tag, p_mit_id) > 0))::int,
               case when exists (select 1 from ST_MITARBEITER_URLAUB m where m.MUR_MIT_ID = p_mit_id
                                 and m.MUR_JAHR = extract(year from min(d.tag))::int - 1
                                 and m.MUR_VERFALL >= min(d.tag) and coalesce(m.MUR_REST, 0) >= 0
                                 and coalesce(m.MUR_ANZAHL, 0) > 0)
                    then extract(year from min(d.tag))::int - 1 else extract(year from min(d.tag))::int end
        from (select t.TER_ID, t.TER_TEXT, date_trunc('day', t.TER_BEGINN)::timestamp as tag,
                     date_trunc('day', t.TER_BEGINN)::date - (dense_rank() over (order by date_trunc('day', t.TER_BEGINN)))::int as folge
              from ST_TERMIN t
              where t.TER_TYP = 6 and coalesce(t.TER_DELETED, 0) <> 1 and t.TER_MIT_ID = p_mit_id) d
        group by d.folge) u (URT_ID, URT_TER_ID, MIT_ID, URT_VON, URT_BIS, URT_TEXT, URT_TAGE, URT_BJAHR)
    where coalesce(p_alle_termine, false) or coalesce(p_jahr, 0) = 0
       or (coalesce(p_als_buchungsjahr, false) and u.URT_BJAHR = p_jahr)
       or (not coalesce(p_als_buchungsjahr, false) and extract(year from u.URT_VON)::int = p_jahr)
    order by u.URT_VON;
$$;
