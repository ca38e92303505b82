-- PRC_FILL_AUFTRAG (PostgreSQL, for the SQL Server stand-in): the prescriptions for 020 AuftragGrid,
-- AuftragTask and PatientTerminSearchDialog and 014 XmlAuftrag. Two result sets: the prescriptions
-- (ST_AUFTRAG with MAN_ID, MAN_IK, MAN_KURZ, MandantName, AUF_PAT_NAME, AUF_NUMMER as IndexMember and
-- DisplayOffen as "<open>/<prescribed>") and their services (AUF_ID, ALE_*, ALE_OFFEN as
-- "<open>/<prescribed>", ALE_LGR_VARIABEL, the service's Vorbereitung and Nachbereitung), which
-- AuftragTask relates by AUF_ID. Only those of the patient @pat_id when given; complete ones (status V)
-- only with @closed, deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_AUFTRAG;
create function PRC_FILL_AUFTRAG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    closed boolean default false,
    pat_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c1 refcursor;
    c2 refcursor;
begin
    create temp table if not exists hlp_fill_auftrag (auf_id int) on commit drop;
    delete from hlp_fill_auftrag;
    insert into hlp_fill_auftrag
    select a.AUF_ID from ST_AUFTRAG a
    where (pat_id is null or a.AUF_PAT_ID = pat_id)
      and (coalesce(a.AUF_STATUS, 'A') not in ('D', 'V') or (coalesce(closed, false) and a.AUF_STATUS = 'V')
           or (coalesce(deleted, false) and a.AUF_STATUS = 'D'));
    open c1 for select a.*, m.MAN_ID, m.MAN_IK, m.MAN_KURZ, m.MAN_NAME as MandantName, a.AUF_NUMMER as IndexMember,
                       coalesce(a.AUF_PAT_NACHNAME, '') || case when coalesce(a.AUF_PAT_VORNAME, '') <> '' then ', ' || a.AUF_PAT_VORNAME else '' end as AUF_PAT_NAME,
                       coalesce(a.AUF_OFFEN, 0) || '/' || coalesce(a.AUF_ANZAHL, 0) as DisplayOffen, a.AUF_NUMMER as DisplayMember
                from ST_AUFTRAG a join hlp_fill_auftrag f on f.auf_id = a.AUF_ID
                left join ST_MANDANT m on m.MAN_ID = a.AUF_MAN_ID
                order by a.AUF_DATUM desc, a.AUF_ID desc;
    return next c1;
    open c2 for select l.ALE_AUF_ID as AUF_ID, l.ALE_ID, l.ALE_AUF_NUMMER, l.ALE_LEI_ID, l.ALE_LEI_KURZ, l.ALE_LGR_ID, l.ALE_LGR_KURZ,
                       l.ALE_ANZAHL, l.ALE_DAUER, l.ALE_FOLGE, l.ALE_FREQUENZVON, l.ALE_FREQUENZBIS, l.ALE_VORRANGIG,
                       coalesce(l.ALE_OFFEN, 0) || '/' || coalesce(l.ALE_ANZAHL, 0) as ALE_OFFEN,
                       l.ALE_REF_ID, l.ALE_REF_KURZ, l.ALE_REF_NAME, l.ALE_REF_TYP, g.LGR_VARIABEL as ALE_LGR_VARIABEL,
                       x.LEI_VORBEREITUNG as Vorbereitung, x.LEI_NACHBEREITUNG as Nachbereitung
                from ST_AUFTRAG_LEISTUNG l join hlp_fill_auftrag f on f.auf_id = l.ALE_AUF_ID
                left join ST_LEISTUNGSGRUPPE g on g.LGR_ID = l.ALE_LGR_ID
                left join ST_LEISTUNG x on x.LEI_ID = l.ALE_LEI_ID
                order by l.ALE_AUF_ID, l.ALE_FOLGE, l.ALE_ID;
    return next c2;
end $$;
