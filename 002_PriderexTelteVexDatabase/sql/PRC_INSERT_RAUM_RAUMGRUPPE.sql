-- PRC_INSERT_RAUM_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 RaumDialog and RaumgruppeDialog add the room @rau_id to the Raumgruppe @rgr_id
-- (once; an existing pair is kept) and get the row's id negated.
drop function if exists PRC_INSERT_RAUM_RAUMGRUPPE;
create function PRC_INSERT_RAUM_RAUMGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    rau_id int default null,
    rgr_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    select x.RRG_ID into v_id from ST_RAUM_RAUMGRUPPE x where x.RRG_RAU_ID = rau_id and x.RRG_RGR_ID = rgr_id;
    if v_id is null then
        insert into ST_RAUM_RAUMGRUPPE (RRG_RAU_ID, RRG_RGR_ID) values (rau_id, rgr_id)
        returning RRG_ID into v_id;
    end if;
    return -v_id;
end $$;
