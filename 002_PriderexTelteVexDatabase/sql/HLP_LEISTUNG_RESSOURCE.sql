-- Helper (PostgreSQL, for the SQL Server stand-in) for PRC_CHECK_LEISTUNG_* and PRC_INSERT/UPDATE_LEISTUNG:
-- brings the priority lists of the service p_lei_id (all services when null) in line with the
-- groups: employees of its Berufsgruppe (and with its Qualifikation, if it has one) in
-- ST_LEISTUNG_MITARBEITER, the rooms of its Raumgruppe in ST_LEISTUNG_RAUM, the devices of its
-- Gerätegruppe in ST_LEISTUNG_GERAET. Entries that no longer fit are removed; with p_create the
-- missing ones are added behind the others (PRIO max + 1).
drop function if exists HLP_LEISTUNG_RESSOURCE;
create function HLP_LEISTUNG_RESSOURCE(p_lei_id int, p_create boolean) returns int
language plpgsql as $$
begin
    delete from ST_LEISTUNG_MITARBEITER x using ST_LEISTUNG l
    where l.LEI_ID = x.LMI_LEI_ID and (p_lei_id is null or l.LEI_ID = p_lei_id)
      and not exists (select 1 from ST_MITARBEITER m
                      where m.MIT_ID = x.LMI_MIT_ID and coalesce(m.MIT_STATUS, 'A') <> 'D'
                        and exists (select 1 from ST_MITARBEITER_BERUFSGRUPPE b where b.MBE_MIT_ID = m.MIT_ID and b.MBE_BER_ID = l.LEI_BER_ID)
                        and (l.LEI_QUA_ID is null or exists (select 1 from ST_MITARBEITER_QUALIFIKATION q where q.MQU_MIT_ID = m.MIT_ID and q.MQU_QUA_ID = l.LEI_QUA_ID)));
    delete from ST_LEISTUNG_RAUM x using ST_LEISTUNG l
    where l.LEI_ID = x.LRA_LEI_ID and (p_lei_id is null or l.LEI_ID = p_lei_id)
      and not exists (select 1 from ST_RAUM_RAUMGRUPPE g join ST_RAUM r on r.RAU_ID = g.RRG_RAU_ID
                      where g.RRG_RAU_ID = x.LRA_RAU_ID and g.RRG_RGR_ID = l.LEI_RGR_ID and coalesce(r.RAU_STATUS, 'A') <> 'D');
    delete from ST_LEISTUNG_GERAET x using ST_LEISTUNG l
    where l.LEI_ID = x.LGE_LEI_ID and (p_lei_id is null or l.LEI_ID = p_lei_id)
      and not exists (select 1 from ST_GERAET_GERAETEGRUPPE g join ST_GERAET r on r.GER_ID = g.GGG_GER_ID
                      where g.GGG_GER_ID = x.LGE_GER_ID and g.GGG_GGR_ID = l.LEI_GGR_ID and coalesce(r.GER_STATUS, 'A') <> 'D');
    if not coalesce(p_create, false) then
        return 0;
    end if;
    insert into ST_LEISTUNG_MITARBEITER (LMI_LEI_ID, LMI_LEI_KURZ, LMI_MIT_ID, LMI_MIT_KURZ, LMI_PRIO, LMI_RANDOM)
    select l.LEI_ID, l.LEI_KURZ, m.MIT_ID, m.MIT_KURZ,
           coalesce((select max(x.LMI_PRIO) from ST_LEISTUNG_MITARBEITER x where x.LMI_LEI_ID = l.LEI_ID), 0)
             + row_number() over (partition by l.LEI_ID order by m.MIT_KURZ, m.MIT_ID), false
    from ST_LEISTUNG l join ST_MITARBEITER_BERUFSGRUPPE b on b.MBE_BER_ID = l.LEI_BER_ID
    join ST_MITARBEITER m on m.MIT_ID = b.MBE_MIT_ID and coalesce(m.MIT_STATUS, 'A') <> 'D'
    where (p_lei_id is null or l.LEI_ID = p_lei_id) and coalesce(l.LEI_STATUS, 'A') <> 'D'
      and (l.LEI_QUA_ID is null or exists (select 1 from ST_MITARBEITER_QUALIFIKATION q where q.MQU_MIT_ID = m.MIT_ID and q.MQU_QUA_ID = l.LEI_QUA_ID))
      and not exists (select 1 from ST_LEISTUNG_MITARBEITER x where x.LMI_LEI_ID = l.LEI_ID and x.LMI_MIT_ID = m.MIT_ID);
    insert into ST_LEISTUNG_RAUM (LRA_LEI_ID, LRA_LEI_KURZ, LRA_RAU_ID, LRA_RAU_KURZ, LRA_PRIO, LRA_RANDOM)
    select l.LEI_ID, l.LEI_KURZ, r.RAU_ID, r.RAU_KURZ,
           coalesce((select max(x.LRA_PRIO) from ST_LEISTUNG_RAUM x where x.LRA_LEI_ID = l.LEI_ID), 0)
             + row_number() over (partition by l.LEI_ID order by r.RAU_KURZ, r.RAU_ID), false
    from ST_LEISTUNG l join ST_RAUM_RAUMGRUPPE g on g.RRG_RGR_ID = l.LEI_RGR_ID
    join ST_RAUM r on r.RAU_ID = g.RRG_RAU_ID and coalesce(r.RAU_STATUS, 'A') <> 'D'
    where (p_lei_id is null or l.LEI_ID = p_lei_id) and coalesce(l.LEI_STATUS, 'A') <> 'D'
      and not exists (select 1 from ST_LEISTUNG_RAUM x where x.LRA_LEI_ID = l.LEI_ID and x.LRA_RAU_ID = r.RAU_ID);
    insert into ST_LEISTUNG_GERAET (LGE_LEI_ID, LGE_LEI_KURZ, LGE_GER_ID, LGE_GER_KURZ, LGE_PRIO, LGE_RANDOM)
    select l.LEI_ID, l.LEI_KURZ, r.GER_ID, r.GER_KURZ,
           coalesce((select max(x.LGE_PRIO) from ST_LEISTUNG_GERAET x where x.LGE_LEI_ID = l.LEI_ID), 0)
             + row_number() over (partition by l.LEI_ID order by r.GER_KURZ, r.GER_ID), false
    from ST_LEISTUNG l join ST_GERAET_GERAETEGRUPPE g on g.GGG_GGR_ID = l.LEI_GGR_ID
    join ST_GERAET r on r.GER_ID = g.GGG_GER_ID and coalesce(r.GER_STATUS, 'A') <> 'D'
    where (p_lei_id is null or l.LEI_ID = p_lei_id) and coalesce(l.LEI_STATUS, 'A') <> 'D'
      and not exists (select 1 from ST_LEISTUNG_GERAET x where x.LGE_LEI_ID = l.LEI_ID and x.LGE_GER_ID = r.GER_ID);
    return 0;
end $$;
