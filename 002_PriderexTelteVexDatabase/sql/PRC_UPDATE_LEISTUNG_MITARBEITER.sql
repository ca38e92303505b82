-- PRC_UPDATE_LEISTUNG_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 LeistungPrioDialog stores
-- priority @prio, random choice @random and the linked rau/ger short names of the entry @id.
drop function if exists PRC_UPDATE_LEISTUNG_MITARBEITER;
create function PRC_UPDATE_LEISTUNG_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    prio int default null,
    random boolean default false,
    rau_kurz varchar default null,
    ger_kurz varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_LEISTUNG_MITARBEITER x set LMI_PRIO = prio, LMI_RANDOM = coalesce(random, false), LMI_RAU_KURZ = rau_kurz, LMI_GER_KURZ = ger_kurz
    where x.LMI_ID = id;
    return 0;
end $$;
