-- PRC_CHECK_LEISTUNG_GERAET (PostgreSQL, for the SQL Server stand-in): after 020 GeraetDialog and GeraetegruppeDialog changed
-- group memberships, the services' priority lists are brought in line with the groups
-- (HLP_LEISTUNG_RESSOURCE) for the service @lei_id, or all services when it is empty; @create adds
-- the missing entries.
drop function if exists PRC_CHECK_LEISTUNG_GERAET;
create function PRC_CHECK_LEISTUNG_GERAET(
    anm_id int default null,
    lei_id int default null,
    "create" boolean default true) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    return HLP_LEISTUNG_RESSOURCE(lei_id, "create");
end $$;
