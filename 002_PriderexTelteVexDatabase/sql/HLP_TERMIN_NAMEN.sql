-- Helper (PostgreSQL, for the SQL Server stand-in): fills the copied names of an appointment
-- (patient, group, service, service group, staff, room, device, category, prescription) from
-- the ids it holds, its end from begin and duration, and marks it as not deleted.
drop function if exists HLP_TERMIN_NAMEN;
create function HLP_TERMIN_NAMEN(p_ter_id int) returns void
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN t set
        TER_ENDE = coalesce(t.TER_ENDE, t.TER_BEGINN + make_interval(mins => coalesce(t.TER_DAUER, 0))),
        TER_DAUER = coalesce(t.TER_DAUER, (extract(epoch from t.TER_ENDE - t.TER_BEGINN) / 60)::int),
        TER_DELETED = coalesce(t.TER_DELETED, 0), TER_NOTRIGGER = 1,
        TER_PAT_NACHNAME = p.PAT_NACHNAME, TER_PAT_VORNAME = p.PAT_VORNAME,
        TER_PAT_NAME = coalesce(p.PAT_NAME, trim(coalesce(p.PAT_NACHNAME, '') || ', ' || coalesce(p.PAT_VORNAME, ''), ', ')),
        TER_PAT_GEBURTSDATUM = p.PAT_GEBURTSDATUM, TER_PAT_GESCHLECHT = p.PAT_GESCHLECHT,
        TER_MOBIL = coalesce(t.TER_MOBIL, p.PAT_MOBIL),
        TER_GRU_NAME = g.GRU_NAME,
        TER_LEI_KURZ = l.LEI_KURZ, TER_LEI_FARBE = coalesce(t.TER_LEI_FARBE, l.LEI_FARBE),
        TER_LGR_KURZ = lg.LGR_KURZ,
        TER_MIT_KURZ = m.MIT_KURZ, TER_RAU_KURZ = r.RAU_KURZ, TER_GER_KURZ = d.GER_KURZ,
        TER_KAT_NAME = k.KAT_NAME,
        TER_AUF_NUMMER = a.AUF_NUMMER, TER_AUF_ANZAHL = a.AUF_ANZAHL,
        TER_MAN_ID = coalesce(t.TER_MAN_ID, a.AUF_MAN_ID)
    from ST_TERMIN x
    left join ST_PATIENT p on p.PAT_ID = x.TER_PAT_ID
    left join ST_GRUPPE g on g.GRU_ID = x.TER_GRU_ID
    left join ST_LEISTUNG l on l.LEI_ID = x.TER_LEI_ID
    left join ST_LEISTUNGSGRUPPE lg on lg.LGR_ID = x.TER_LGR_ID
    left join ST_MITARBEITER m on m.MIT_ID = x.TER_MIT_ID
    left join ST_RAUM r on r.RAU_ID = x.TER_RAU_ID
    left join ST_GERAET d on d.GER_ID = x.TER_GER_ID
    left join ST_KATEGORIE k on k.KAT_ID = x.TER_KAT_ID
    left join ST_AUFTRAG a on a.AUF_ID = x.TER_AUF_ID
    where x.TER_ID = p_ter_id and t.TER_ID = x.TER_ID;
end $$;
