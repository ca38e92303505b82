-- UDF_PARSE_SERIE (PostgreSQL, for the SQL Server stand-in): 002 DbSerie.GetNextDate reads the
-- first date of pattern @muster of series @id from @datum on that is free (SEL_RESERVE > -1):
-- rows SEL_NR, SEL_BEGINN, SEL_ENDE, SEL_RESERVE (-1 on a holiday, 1 when the series already has
-- an appointment then, else 0). A series of a number of dates runs on past them here, for the
-- dates that complete it (DbSerie.Complete); SEL_NR still counts from its first date.
drop function if exists UDF_PARSE_SERIE;
create function UDF_PARSE_SERIE(p_muster varchar, p_id int, p_datum timestamp)
returns table (SEL_NR int, SEL_BEGINN timestamp, SEL_ENDE timestamp, SEL_RESERVE int)
language plpgsql stable as $$
#variable_conflict use_variable
begin
    return query
    select d.NR, d.BEGINN, d.ENDE,
           case when exists (select 1 from ST_TERMIN t where t.TER_TYP = 7 and coalesce(t.TER_DELETED, 0) <> 1
                             and t.TER_BEGINN::date = d.BEGINN::date) then -1
                when exists (select 1 from ST_TERMIN t where t.TER_SER_ID = p_id and coalesce(t.TER_DELETED, 0) <> 1
                             and t.TER_BEGINN::date = d.BEGINN::date) then 1
                else 0 end
    from HLP_SERIE_DATEN(regexp_replace(p_muster, ';2,[0-9]*,', ';1,,'), p_datum + interval '2 years') d
    where d.BEGINN >= p_datum
    order by d.NR;
end $$;
