-- PRC_FILL_GERAET_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GeraetegruppeDialog lists the devices that are not
-- deleted, with CheckMember set where the Gerätegruppe @ggr_id belongs to it (none when @ggr_id is empty).
drop function if exists PRC_FILL_GERAET_GERAETEGRUPPE;
create function PRC_FILL_GERAET_GERAETEGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ggr_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select g.*, exists (select 1 from ST_GERAET_GERAETEGRUPPE x where x.GGG_GER_ID = g.GER_ID and x.GGG_GGR_ID = ggr_id) as CheckMember
               from ST_GERAET g
               where coalesce(g.GER_STATUS, 'A') <> 'D'
               order by g.GER_KURZ, g.GER_ID;
    return next c;
end $$;
