-- PRC_GET_TERMIN_RAUM (PostgreSQL, for the SQL Server stand-in): 021 TerminRepository asks for a
-- room of group @rgr_id that has no appointment in @beginn..@ende (@new_rau_id first when it is
-- free); it comes back in @rau_id, null when none is free.
drop function if exists PRC_GET_TERMIN_RAUM;
create function PRC_GET_TERMIN_RAUM(
    anm_id int default null, beginn timestamp default null, ende timestamp default null,
    lei_id int default null, rgr_id int default null, inout rau_id int default null,
    new_rau_id int default null, init boolean default null, gesamtdauer int default null)
language plpgsql as $$
#variable_conflict use_variable
begin
    rau_id := (select r.RRG_RAU_ID from ST_RAUM_RAUMGRUPPE r
               where r.RRG_RGR_ID = rgr_id
                 and not exists (select 1 from ST_TERMIN t where t.TER_RAU_ID = r.RRG_RAU_ID
                                 and coalesce(t.TER_DELETED, 0) <> 1 and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
                                 and t.TER_BEGINN < coalesce(ende, beginn + make_interval(mins => coalesce(gesamtdauer, 0)))
                                 and t.TER_ENDE > beginn)
               order by (r.RRG_RAU_ID = new_rau_id) desc, r.RRG_RAU_ID limit 1);
end $$;
