-- PRC_RECALC_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 002 DbTermin and DbAuftrag, 014
-- XmlAuftrag, 020 AuftragDialog, MitarbeiterDialog and CalendarForm, 021 DataContext. Recounts the
-- prescription @id from its appointments (not deleted, not cancelled; single appointments in ST_TERMIN
-- and group places in ST_TERMIN_GRUPPE): both are numbered in time order after AUF_BISHER, a visit
-- (the parts of one TER_GUID) once (TER_NUMMER, with TER_AUF_ANZAHL/TER_AUF_NUMMER/TER_AUF_COUNT),
-- each service's ALE_OFFEN and the prescription's AUF_OFFEN become the visits still to plan (a
-- service's line counts its visits booked with its own group, and those with none if it is the plain
-- line of the service or the prescription has no such plain line; a group's line the group's),
-- AUF_LEISTUNGEN lists the services, and an active prescription with nothing left open becomes
-- complete (status V), a complete one with something open active again (A).
drop function if exists PRC_RECALC_AUFTRAG;
create function PRC_RECALC_AUFTRAG(
    anm_id int default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    a ST_AUFTRAG%rowtype;
    v_geplant int;
begin
    select * into a from ST_AUFTRAG x where x.AUF_ID = id;
    if a.AUF_ID is null then
        return 0;
    end if;
    create temp table if not exists hlp_recalc_termin (ter_id int, lei_id int, lgr_id int, beginn timestamp, einzel boolean, besuch uuid) on commit drop;
    delete from hlp_recalc_termin;
    insert into hlp_recalc_termin
    select t.TER_ID, t.TER_LEI_ID, t.TER_LGR_ID, t.TER_BEGINN, true, coalesce(t.TER_GUID, t.TER_ATGUID) from ST_TERMIN t
    where t.TER_AUF_ID = id and coalesce(t.TER_DELETED, 0) = 0 and coalesce(t.TER_STATUS, '') not in ('ABGESAGT', 'GELOESCHT')
    union all
    select g.TER_ID, g.TER_LEI_ID, null, g.TER_BEGINN, false, gen_random_uuid() from ST_TERMIN_GRUPPE g
    where g.TER_AUF_ID = id and coalesce(g.TER_STATUS, '') not in ('ABGESAGT', 'GELOESCHT');

    create temp table if not exists hlp_recalc_nummer (ter_id int, einzel boolean, nr int) on commit drop;
    delete from hlp_recalc_nummer;
    insert into hlp_recalc_nummer select h.ter_id, h.einzel, dense_rank() over (order by h.erst, h.besuch)
        from (select x.*, min(x.beginn) over (partition by x.besuch) as erst from hlp_recalc_termin x) h;
    update ST_TERMIN t set TER_NUMMER = coalesce(a.AUF_BISHER, 0) + n.nr, TER_AUF_ANZAHL = a.AUF_ANZAHL,
        TER_AUF_NUMMER = a.AUF_NUMMER, TER_AUF_COUNT = '1'
    from hlp_recalc_nummer n where n.einzel and t.TER_ID = n.ter_id;
    update ST_TERMIN_GRUPPE g set TER_NUMMER = coalesce(a.AUF_BISHER, 0) + n.nr, TER_AUF_ANZAHL = a.AUF_ANZAHL,
        TER_AUF_NUMMER = a.AUF_NUMMER, TER_AUF_COUNT = '1'
    from hlp_recalc_nummer n where not n.einzel and g.TER_ID = n.ter_id and g.TER_AUF_ID = id;

    update ST_AUFTRAG_LEISTUNG l set ALE_OFFEN = greatest(coalesce(l.ALE_ANZAHL, 0) - (select count(distinct h.besuch) from hlp_recalc_termin h
        where (l.ALE_LEI_ID is null and h.lgr_id = l.ALE_LGR_ID) or (h.lei_id = l.ALE_LEI_ID and (h.lgr_id = l.ALE_LGR_ID or h.lgr_id is null
            and (l.ALE_LGR_ID is null or not exists (select 1 from ST_AUFTRAG_LEISTUNG p where p.ALE_AUF_ID = id and p.ALE_LEI_ID = h.lei_id and p.ALE_LGR_ID is null))))), 0)
    where l.ALE_AUF_ID = id;

    v_geplant := (select count(distinct h.besuch) from hlp_recalc_termin h);
    update ST_AUFTRAG x set
        AUF_OFFEN = greatest(coalesce(x.AUF_ANZAHL, 0) - coalesce(x.AUF_BISHER, 0) - v_geplant, 0),
        AUF_LEISTUNGEN = (select string_agg(coalesce(l.ALE_REF_KURZ, l.ALE_LEI_KURZ, l.ALE_LGR_KURZ), ', ' order by l.ALE_FOLGE, l.ALE_ID)
                          from ST_AUFTRAG_LEISTUNG l where l.ALE_AUF_ID = id),
        AUF_STATUS = case when x.AUF_STATUS = 'A' and coalesce(x.AUF_ANZAHL, 0) > 0
                               and coalesce(x.AUF_ANZAHL, 0) - coalesce(x.AUF_BISHER, 0) - v_geplant <= 0 then 'V'
                          when x.AUF_STATUS = 'V' and coalesce(x.AUF_ANZAHL, 0) - coalesce(x.AUF_BISHER, 0) - v_geplant > 0 then 'A'
                          else x.AUF_STATUS end
    where x.AUF_ID = id;
    return 0;
end $$;
