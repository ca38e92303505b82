-- PRC_CLEAR_GERAET (PostgreSQL, for the SQL Server stand-in): 020 GeraetDialog removes the device @id from all its Gerätegruppen
-- before it inserts the ticked ones again.
drop function if exists PRC_CLEAR_GERAET;
create function PRC_CLEAR_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_GERAET_GERAETEGRUPPE x where x.GGG_GER_ID = id;
    return 0;
end $$;
