-- PRC_CLEAR_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 RaumgruppeDialog.UpdateRaum removes all rooms from the Raumgruppe @id
-- before it inserts the ticked ones again.
drop function if exists PRC_CLEAR_RAUMGRUPPE;
create function PRC_CLEAR_RAUMGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_RAUM_RAUMGRUPPE x where x.RRG_RGR_ID = id;
    return 0;
end $$;
