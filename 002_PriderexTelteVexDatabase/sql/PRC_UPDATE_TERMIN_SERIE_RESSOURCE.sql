-- PRC_UPDATE_TERMIN_SERIE_RESSOURCE (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog
-- gives series @serId and its appointments from @beginn on the staff, room and device
-- @serMitId, @serRauId, @serGerId.
drop function if exists PRC_UPDATE_TERMIN_SERIE_RESSOURCE;
create function PRC_UPDATE_TERMIN_SERIE_RESSOURCE(
    serid int default null, beginn timestamp default null, sermitid int default null,
    serrauid int default null, sergerid int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    r record;
begin
    update ST_SERIE s set SER_MIT_ID = nullif(sermitid, 0), SER_RAU_ID = nullif(serrauid, 0),
        SER_GER_ID = nullif(sergerid, 0), SER_TIMESTAMP = localtimestamp
    where s.SER_ID = serid;
    for r in select t.TER_ID from ST_TERMIN t where t.TER_SER_ID = serid and t.TER_BEGINN >= beginn
             and coalesce(t.TER_DELETED, 0) <> 1 loop
        update ST_TERMIN t set TER_MIT_ID = nullif(sermitid, 0), TER_RAU_ID = nullif(serrauid, 0),
            TER_GER_ID = nullif(sergerid, 0), TER_TIMESTAMP = localtimestamp
        where t.TER_ID = r.TER_ID;
        perform HLP_TERMIN_NAMEN(r.TER_ID);
    end loop;
    retvalue := 0;
end $$;
