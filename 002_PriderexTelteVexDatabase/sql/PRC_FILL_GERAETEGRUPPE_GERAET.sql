-- PRC_FILL_GERAETEGRUPPE_GERAET (PostgreSQL, for the SQL Server stand-in): 020 GeraetDialog lists the Gerätegruppen that are not
-- deleted, with CheckMember set where the device @ger_id belongs to it (none when @ger_id is empty).
drop function if exists PRC_FILL_GERAETEGRUPPE_GERAET;
create function PRC_FILL_GERAETEGRUPPE_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ger_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select g.*, exists (select 1 from ST_GERAET_GERAETEGRUPPE x where x.GGG_GGR_ID = g.GGR_ID and x.GGG_GER_ID = ger_id) as CheckMember
               from ST_GERAETEGRUPPE g
               where coalesce(g.GGR_STATUS, 'A') <> 'D'
               order by g.GGR_KURZ, g.GGR_ID;
    return next c;
end $$;
