-- Helper (PostgreSQL, for the SQL Server stand-in): free times for the services p_lei_ids one
-- after the other (their LEI_DAUER, or p_dauer in all when a service has none), searched every 15
-- minutes from 08:00 to 18:00 on the p_horizont days from p_beginn, on working days, from the next
-- quarter hour on (no time that is already past): for each service an employee who may do it
-- (ST_LEISTUNG_MITARBEITER, or any active one when the service lists none; only p_mit_id when
-- given) and who has no appointment then. One row per service and hit (TREFFER 1..p_treffer,
-- all in the horizon when null; FOLGE the service's place), the columns of the search grids.
drop function if exists HLP_FIND_TERMIN;
create function HLP_FIND_TERMIN(p_lei_ids int[], p_beginn timestamp, p_dauer int, p_horizont int,
                                p_mit_id int, p_treffer int)
returns table (TREFFER int, FOLGE int, Selected int, TER_DATUM timestamp, TER_BEGINN timestamp, TER_ENDE timestamp,
               TER_DAUER int, LGR_ID int, LEI_ID int, LEI_KURZ varchar, TER_MIT_ID int, TER_MIT_KURZ varchar,
               TER_RAU_ID int, TER_GER_ID int)
language plpgsql stable as $$
#variable_conflict use_variable
declare
    v_zeit timestamp := greatest(date_trunc('hour', coalesce(p_beginn, localtimestamp)), date_trunc('day', localtimestamp) + interval '8 hours',
                                 date_trunc('hour', localtimestamp) + make_interval(mins => (extract(minute from localtimestamp)::int / 15 + 1) * 15));
    v_bis timestamp := date_trunc('day', coalesce(p_beginn, localtimestamp)) + make_interval(days => greatest(coalesce(p_horizont, 7), 1));
    v_n int := 0;
    v_t timestamp;
    v_ok boolean;
    v_lei int;
    v_dauer int;
    v_mit int;
    v_teile int[];
    v_start timestamp[];
    i int;
begin
    if cardinality(p_lei_ids) is null then
        return;
    end if;
    while v_zeit < v_bis and (p_treffer is null or v_n < p_treffer) loop
        if extract(isodow from v_zeit) <= 5 and v_zeit::time >= time '08:00' and v_zeit::time < time '18:00' then
            v_t := v_zeit;
            v_ok := true;
            v_teile := '{}';
            v_start := '{}';
            foreach v_lei in array p_lei_ids loop
                v_dauer := coalesce((select nullif(l.LEI_DAUER, 0) from ST_LEISTUNG l where l.LEI_ID = v_lei), p_dauer, 30);
                select m.MIT_ID into v_mit from ST_MITARBEITER m
                where coalesce(m.MIT_STATUS, 'A') <> 'D' and (nullif(p_mit_id, 0) is null or m.MIT_ID = p_mit_id)
                  and (not exists (select 1 from ST_LEISTUNG_MITARBEITER x where x.LMI_LEI_ID = v_lei)
                       or exists (select 1 from ST_LEISTUNG_MITARBEITER x where x.LMI_LEI_ID = v_lei and x.LMI_MIT_ID = m.MIT_ID))
                  and not exists (select 1 from ST_TERMIN t where t.TER_MIT_ID = m.MIT_ID and coalesce(t.TER_DELETED, 0) <> 1
                                  and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
                                  and t.TER_BEGINN < v_t + make_interval(mins => v_dauer) and t.TER_ENDE > v_t)
                order by m.MIT_ID limit 1;
                if v_mit is null then
                    v_ok := false;
                    exit;
                end if;
                v_teile := v_teile || array[v_lei, v_dauer, v_mit];
                v_start := v_start || v_t;
                v_t := v_t + make_interval(mins => v_dauer);
            end loop;
            if v_ok and v_t::time <= time '18:00' then
                v_n := v_n + 1;
                for i in 1 .. cardinality(v_start) loop
                    TREFFER := v_n;
                    FOLGE := i;
                    Selected := 0;
                    TER_DATUM := date_trunc('day', v_start[i]);
                    TER_BEGINN := v_start[i];
                    TER_DAUER := v_teile[(i - 1) * 3 + 2];
                    TER_ENDE := v_start[i] + make_interval(mins => TER_DAUER);
                    LEI_ID := v_teile[(i - 1) * 3 + 1];
                    LGR_ID := null;
                    LEI_KURZ := (select l.LEI_KURZ from ST_LEISTUNG l where l.LEI_ID = LEI_ID);
                    TER_MIT_ID := v_teile[(i - 1) * 3 + 3];
                    TER_MIT_KURZ := (select m.MIT_KURZ from ST_MITARBEITER m where m.MIT_ID = TER_MIT_ID);
                    TER_RAU_ID := null;
                    TER_GER_ID := null;
                    return next;
                end loop;
            end if;
        end if;
        v_zeit := v_zeit + interval '15 minutes';
    end loop;
end $$;
