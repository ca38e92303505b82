-- PRC_FILL_RAUMGRUPPE_RAUM (PostgreSQL, for the SQL Server stand-in): 020 RaumDialog lists the Raumgruppen that are not
-- deleted, with CheckMember set where the room @rau_id belongs to it (none when @rau_id is empty).
drop function if exists PRC_FILL_RAUMGRUPPE_RAUM;
create function PRC_FILL_RAUMGRUPPE_RAUM(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    rau_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select g.*, exists (select 1 from ST_RAUM_RAUMGRUPPE x where x.RRG_RGR_ID = g.RGR_ID and x.RRG_RAU_ID = rau_id) as CheckMember
               from ST_RAUMGRUPPE g
               where coalesce(g.RGR_STATUS, 'A') <> 'D'
               order by g.RGR_KURZ, g.RGR_ID;
    return next c;
end $$;
