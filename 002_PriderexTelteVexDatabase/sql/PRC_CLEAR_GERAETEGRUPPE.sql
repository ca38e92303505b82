-- PRC_CLEAR_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GeraetegruppeDialog.UpdateGeraet removes all devices from the Gerätegruppe @id
-- before it inserts the ticked ones again.
drop function if exists PRC_CLEAR_GERAETEGRUPPE;
create function PRC_CLEAR_GERAETEGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_GERAET_GERAETEGRUPPE x where x.GGG_GGR_ID = id;
    return 0;
end $$;
