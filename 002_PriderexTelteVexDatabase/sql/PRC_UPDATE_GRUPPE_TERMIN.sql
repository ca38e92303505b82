-- PRC_UPDATE_GRUPPE_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog carries the
-- minimum and maximum of group @id over to its appointments from today on.
drop function if exists PRC_UPDATE_GRUPPE_TERMIN;
create function PRC_UPDATE_GRUPPE_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN t set TER_GRU_MINIMUM = g.GRU_MINIMUM, TER_GRU_MAXIMUM = g.GRU_MAXIMUM, TER_GRU_NAME = g.GRU_NAME
    from ST_GRUPPE g where g.GRU_ID = id and t.TER_GRU_ID = id and t.TER_BEGINN >= current_date
      and coalesce(t.TER_DELETED, 0) <> 1;
    retvalue := 0;
end $$;
