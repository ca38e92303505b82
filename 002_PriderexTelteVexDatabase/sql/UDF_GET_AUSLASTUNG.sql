-- UDF_GET_AUSLASTUNG (PostgreSQL, for the SQL Server stand-in): the data of 020 AuslastungForm's pivot
-- for the days @beginn..@ende (both included). One row per working time of each staff member, room and
-- device in the plan of each day (PLAN minutes: ARBEITSZEIT, VERFUEGBAR; PRC_FILL_PLAN_RESSOURCE) and
-- one per appointment of each of them (IST minutes; all but the deleted ones), with the resource (ART,
-- KURZ, NAME), the time (JAHR, QUARTAL, MONAT, WOCHE, DATUM, UHRZEIT, BEGINN) and, for appointments,
-- their type (TYP) and status (STATUS) as the pivot's filters; AUSLASTUNG is filled by the form.
drop function if exists UDF_GET_AUSLASTUNG;
create function UDF_GET_AUSLASTUNG(p_beginn timestamp, p_ende timestamp)
returns table (ART varchar, KURZ varchar, NAME varchar, JAHR int, QUARTAL int, MONAT int, WOCHE int, DATUM timestamp,
               UHRZEIT timestamp, BEGINN timestamp, TYP varchar, STATUS varchar, PLAN int, IST int, AUSLASTUNG numeric)
language plpgsql stable as $$
begin
    return query
    with res as (
        select 'Mitarbeiter'::varchar as art, m.MIT_ID as mit, null::int as rau, null::int as ger, m.MIT_KURZ as kurz, m.MIT_NAME as name, 201 as wert
        from ST_MITARBEITER m where coalesce(m.MIT_STATUS, 'A') <> 'D'
        union all
        select 'Raum', null, r.RAU_ID, null, r.RAU_KURZ, r.RAU_NAME, 301 from ST_RAUM r where coalesce(r.RAU_STATUS, 'A') <> 'D'
        union all
        select 'Gerät', null, null, g.GER_ID, g.GER_KURZ, g.GER_NAME, 401 from ST_GERAET g where coalesce(g.GER_STATUS, 'A') <> 'D'),
    zeit as (
        select r.art, r.kurz, r.name, d.tag + p.PLA_BEGINN::time as beginn, null::varchar as typ, null::varchar as status,
               (extract(epoch from p.PLA_ENDE - p.PLA_BEGINN) / 60)::int as plan, 0 as ist
        from res r
        cross join generate_series(date_trunc('day', p_beginn), date_trunc('day', p_ende), interval '1 day') d(tag)
        cross join lateral PRC_FILL_PLAN_RESSOURCE(beginn => d.tag, ende => d.tag, mit_id => r.mit, rau_id => r.rau, ger_id => r.ger) p
        where p.PLA_WERT = r.wert
        union all
        select r.art, r.kurz, r.name, t.TER_BEGINN,
               coalesce((array['Patient', 'Verordnung', 'Verwaltung', 'Gruppe', 'Besprechung', 'Urlaub', 'Feiertag', null, null,
                                'Abwesenheit', 'Privat', 'Hausbesuch', 'Hausbesuch'])[t.TER_TYP]::varchar, t.TER_TYP::varchar),
               coalesce(a.AUS_NAME, t.TER_STATUS), 0, coalesce(t.TER_DAUER, 0)
        from res r join ST_TERMIN t on t.TER_MIT_ID = r.mit or t.TER_RAU_ID = r.rau or t.TER_GER_ID = r.ger
        left join ST_AUSWAHL a on a.AUS_GRUPPE = 'Terminstatus' and a.AUS_WERT = t.TER_STATUS
        where coalesce(t.TER_DELETED, 0) <> 1 and coalesce(t.TER_STATUS, '') <> 'GELOESCHT'
          and t.TER_BEGINN >= date_trunc('day', p_beginn) and t.TER_BEGINN < date_trunc('day', p_ende) + interval '1 day')
    select z.art, z.kurz, z.name, extract(year from z.beginn)::int, extract(quarter from z.beginn)::int, extract(month from z.beginn)::int,
           extract(week from z.beginn)::int, date_trunc('day', z.beginn), timestamp '1900-01-01' + z.beginn::time, z.beginn,
           z.typ, z.status, z.plan, z.ist, null::numeric
    from zeit z
    order by 1, 2, 10;
end $$;
