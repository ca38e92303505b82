-- PRC_UPDATE_LEISTUNG_RAUM (PostgreSQL, for the SQL Server stand-in): 020 LeistungPrioDialog stores
-- priority @prio, random choice @random and the linked mit/ger short names of the entry @id.
drop function if exists PRC_UPDATE_LEISTUNG_RAUM;
create function PRC_UPDATE_LEISTUNG_RAUM(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    prio int default null,
    random boolean default false,
    mit_kurz varchar default null,
    ger_kurz varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_LEISTUNG_RAUM x set LRA_PRIO = prio, LRA_RANDOM = coalesce(random, false), LRA_MIT_KURZ = mit_kurz, LRA_GER_KURZ = ger_kurz
    where x.LRA_ID = id;
    return 0;
end $$;
