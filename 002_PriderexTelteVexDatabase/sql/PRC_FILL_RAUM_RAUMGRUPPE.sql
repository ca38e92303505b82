-- PRC_FILL_RAUM_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 RaumgruppeDialog lists the rooms that are not
-- deleted, with CheckMember set where the Raumgruppe @rgr_id belongs to it (none when @rgr_id is empty).
drop function if exists PRC_FILL_RAUM_RAUMGRUPPE;
create function PRC_FILL_RAUM_RAUMGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    rgr_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select g.*, exists (select 1 from ST_RAUM_RAUMGRUPPE x where x.RRG_RAU_ID = g.RAU_ID and x.RRG_RGR_ID = rgr_id) as CheckMember
               from ST_RAUM g
               where coalesce(g.RAU_STATUS, 'A') <> 'D'
               order by g.RAU_KURZ, g.RAU_ID;
    return next c;
end $$;
