-- UDF_GET_AUSLASTUNG (PostgreSQL, for the SQL Server stand-in): 020 AuslastungForm shows per
-- employee for @beginn..@ende the planned working minutes (PLAN, ST_PLAN entries ARBEITSZEIT) and
-- the booked minutes (IST, appointments not deleted or cancelled); AUSLASTUNG is filled by the form.
drop function if exists UDF_GET_AUSLASTUNG;
create function UDF_GET_AUSLASTUNG(p_beginn timestamp, p_ende timestamp)
returns table (MIT_ID int, MIT_KURZ varchar, MIT_NAME varchar, PLAN int, IST int, AUSLASTUNG numeric)
language sql stable as $$
    select m.MIT_ID, m.MIT_KURZ, m.MIT_NAME,
        coalesce((select sum(extract(epoch from least(p.PLA_ENDE, p_ende) - greatest(p.PLA_BEGINN, p_beginn)) / 60)::int
                  from ST_PLAN p where p.PLA_MIT_ID = m.MIT_ID and p.PLA_STATUS = 'ARBEITSZEIT'
                    and p.PLA_BEGINN < p_ende and p.PLA_ENDE > p_beginn), 0),
        coalesce((select sum(coalesce(t.TER_DAUER, 0))::int from ST_TERMIN t
                  where t.TER_MIT_ID = m.MIT_ID and coalesce(t.TER_DELETED, 0) <> 1
                    and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
                    and t.TER_BEGINN >= p_beginn and t.TER_BEGINN < p_ende), 0),
        null::numeric
    from ST_MITARBEITER m where coalesce(m.MIT_STATUS, 'A') <> 'D'
    order by m.MIT_KURZ
$$;
