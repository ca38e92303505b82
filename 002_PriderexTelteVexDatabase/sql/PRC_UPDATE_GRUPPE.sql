-- PRC_UPDATE_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog saves group @id.
drop function if exists PRC_UPDATE_GRUPPE;
create function PRC_UPDATE_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    name varchar default null, minimum int default null, maximum int default null,
    warteliste int default null, text varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_GRUPPE g set GRU_NAME = name, GRU_TEXT = text, GRU_MINIMUM = minimum, GRU_MAXIMUM = maximum,
        GRU_WARTELISTE = warteliste, GRU_ANM_ID = HLP_ANM_ID(ben_kurz, anm_zeit), GRU_TIMESTAMP = localtimestamp
    where g.GRU_ID = id;
    retvalue := 0;
end $$;
