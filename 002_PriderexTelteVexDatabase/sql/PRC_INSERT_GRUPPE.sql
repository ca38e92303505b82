-- PRC_INSERT_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog creates a group;
-- the new GRU_ID comes back as the negative return value.
drop function if exists PRC_INSERT_GRUPPE;
create function PRC_INSERT_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, name varchar default null,
    minimum int default null, maximum int default null, warteliste int default null,
    text varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_GRUPPE (GRU_NAME, GRU_TEXT, GRU_MINIMUM, GRU_MAXIMUM, GRU_WARTELISTE, GRU_STATUS, GRU_ANM_ID, GRU_TIMESTAMP)
    values (name, text, minimum, maximum, warteliste, 'A', HLP_ANM_ID(ben_kurz, anm_zeit), localtimestamp) returning GRU_ID into v_id;
    retvalue := -v_id;
end $$;
