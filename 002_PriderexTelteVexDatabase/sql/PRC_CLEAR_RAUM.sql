-- PRC_CLEAR_RAUM (PostgreSQL, for the SQL Server stand-in): 020 RaumDialog.UpdateRaumgruppe removes the room @id from all its Raumgruppen
-- before it inserts the ticked ones again.
drop function if exists PRC_CLEAR_RAUM;
create function PRC_CLEAR_RAUM(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_RAUM_RAUMGRUPPE x where x.RRG_RAU_ID = id;
    return 0;
end $$;
