-- PRC_UPDATE_LEISTUNG_GERAET (PostgreSQL, for the SQL Server stand-in): 020 LeistungPrioDialog stores
-- priority @prio, random choice @random and the linked mit/rau short names of the entry @id.
drop function if exists PRC_UPDATE_LEISTUNG_GERAET;
create function PRC_UPDATE_LEISTUNG_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    prio int default null,
    random boolean default false,
    mit_kurz varchar default null,
    rau_kurz varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_LEISTUNG_GERAET x set LGE_PRIO = prio, LGE_RANDOM = coalesce(random, false), LGE_MIT_KURZ = mit_kurz, LGE_RAU_KURZ = rau_kurz
    where x.LGE_ID = id;
    return 0;
end $$;
