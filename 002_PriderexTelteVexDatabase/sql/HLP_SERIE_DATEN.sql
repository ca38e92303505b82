-- Helper (PostgreSQL, for the SQL Server stand-in): expands a series pattern (ST_SERIE.SER_MUSTER,
-- format at the top of 013 AppointmentPattern.vb: "HHmm,Minuten,Status,Ganztägig;Art,Intervall,
-- Detail,yyyyMMdd;Modus,Anzahl,yyyyMMdd") into its dates in order: NR (1, 2, ...), BEGINN, ENDE.
-- Art T every Intervall days, W every Intervall weeks on the weekdays of Detail (Mo..So as 0/1),
-- M every Intervall months on day Detail. Modus 2 ends after Anzahl dates, 3 at the end date,
-- 1 has no end and stops at p_bis (default: two years after the start).
drop function if exists HLP_SERIE_DATEN;
create function HLP_SERIE_DATEN(p_muster varchar, p_bis timestamp default null)
returns table (NR int, BEGINN timestamp, ENDE timestamp)
language plpgsql stable as $$
#variable_conflict use_variable
declare
    v_zeit text := split_part(p_muster, ';', 1);
    v_art text := upper(split_part(split_part(p_muster, ';', 2), ',', 1));
    v_int int := greatest(coalesce(nullif(split_part(split_part(p_muster, ';', 2), ',', 2), '')::int, 1), 1);
    v_detail text := split_part(split_part(p_muster, ';', 2), ',', 3);
    v_start date := to_date(nullif(split_part(split_part(p_muster, ';', 2), ',', 4), ''), 'YYYYMMDD');
    v_modus int := coalesce(nullif(split_part(split_part(p_muster, ';', 3), ',', 1), '')::int, 1);
    v_anzahl int := coalesce(nullif(split_part(split_part(p_muster, ';', 3), ',', 2), '')::int, 0);
    v_ende date := to_date(nullif(split_part(split_part(p_muster, ';', 3), ',', 3), ''), 'YYYYMMDD');
    v_uhr interval := make_interval(hours => coalesce(nullif(left(split_part(v_zeit, ',', 1), 2), '')::int, 0),
                                    mins => coalesce(nullif(substr(split_part(v_zeit, ',', 1), 3, 2), '')::int, 0));
    v_dauer interval := make_interval(mins => coalesce(nullif(split_part(v_zeit, ',', 2), '')::int, 0));
    v_bis date;
    v_tag date;
    v_n int := 0;
begin
    if v_start is null then
        return;
    end if;
    v_bis := case when v_modus = 3 and v_ende is not null then v_ende
                  else coalesce(p_bis::date, (v_start + interval '2 years')::date) end;
    if v_modus = 2 then
        v_bis := greatest(v_bis, (v_start + interval '20 years')::date);
    end if;
    v_tag := v_start;
    while v_tag <= v_bis and (v_modus <> 2 or v_n < v_anzahl) loop
        if (v_art = 'T' and (v_tag - v_start) % v_int = 0)
           or (v_art = 'W' and substr(v_detail, extract(isodow from v_tag)::int, 1) = '1'
               and ((v_tag - (v_start - (extract(isodow from v_start)::int - 1))) / 7) % v_int = 0)
           or (v_art = 'M' and extract(day from v_tag)::int = coalesce(nullif(v_detail, '')::int, extract(day from v_start)::int)
               and ((extract(year from v_tag) - extract(year from v_start)) * 12
                    + extract(month from v_tag) - extract(month from v_start))::int % v_int = 0) then
            v_n := v_n + 1;
            NR := v_n;
            BEGINN := v_tag + v_uhr;
            ENDE := v_tag + v_uhr + v_dauer;
            return next;
        end if;
        v_tag := v_tag + 1;
    end loop;
end $$;
