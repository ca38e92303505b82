-- PRC_INSERT_GERAET_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GeraetDialog and GeraetegruppeDialog add the device @ger_id to the Gerätegruppe @ggr_id
-- (once; an existing pair is kept) and get the row's id negated.
drop function if exists PRC_INSERT_GERAET_GERAETEGRUPPE;
create function PRC_INSERT_GERAET_GERAETEGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ger_id int default null,
    ggr_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    select x.GGG_ID into v_id from ST_GERAET_GERAETEGRUPPE x where x.GGG_GER_ID = ger_id and x.GGG_GGR_ID = ggr_id;
    if v_id is null then
        insert into ST_GERAET_GERAETEGRUPPE (GGG_GER_ID, GGG_GGR_ID) values (ger_id, ggr_id)
        returning GGG_ID into v_id;
    end if;
    return -v_id;
end $$;
