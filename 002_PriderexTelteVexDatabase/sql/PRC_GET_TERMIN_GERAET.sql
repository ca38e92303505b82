-- PRC_GET_TERMIN_GERAET (PostgreSQL, for the SQL Server stand-in): 021 TerminRepository asks for a
-- device of group @ggr_id that has no appointment in @beginn..@ende (@new_ger_id first when it is
-- free); it comes back in @ger_id, null when none is free.
drop function if exists PRC_GET_TERMIN_GERAET;
create function PRC_GET_TERMIN_GERAET(
    anm_id int default null, beginn timestamp default null, ende timestamp default null,
    lei_id int default null, ggr_id int default null, inout ger_id int default null,
    new_ger_id int default null, init boolean default null, gesamtdauer int default null)
language plpgsql as $$
#variable_conflict use_variable
begin
    ger_id := (select g.GGG_GER_ID from ST_GERAET_GERAETEGRUPPE g
               where g.GGG_GGR_ID = ggr_id
                 and not exists (select 1 from ST_TERMIN t where t.TER_GER_ID = g.GGG_GER_ID
                                 and coalesce(t.TER_DELETED, 0) <> 1 and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
                                 and t.TER_BEGINN < coalesce(ende, beginn + make_interval(mins => coalesce(gesamtdauer, 0)))
                                 and t.TER_ENDE > beginn)
               order by (g.GGG_GER_ID = new_ger_id) desc, g.GGG_GER_ID limit 1);
end $$;
