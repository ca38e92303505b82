-- PRC_CLEAR_LEISTUNGSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 LeistungsgruppeDialog removes
-- the services of the group @id before it writes them again.
drop function if exists PRC_CLEAR_LEISTUNGSGRUPPE;
create function PRC_CLEAR_LEISTUNGSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_LEISTUNGSGRUPPE_LEISTUNG x where x.LGL_LGR_ID = id;
    return 0;
end $$;
