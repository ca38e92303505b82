-- PRC_UPDATE_SERIE_TEXT (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog sets the text of
-- series @id (and those of its SER_GUID) and of its appointments from today on.
drop function if exists PRC_UPDATE_SERIE_TEXT;
create function PRC_UPDATE_SERIE_TEXT(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    text varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_guid uuid := (select s.SER_GUID from ST_SERIE s where s.SER_ID = id);
begin
    update ST_SERIE s set SER_TEXT = text, SER_TIMESTAMP = localtimestamp where s.SER_ID = id or s.SER_GUID = v_guid;
    update ST_TERMIN t set TER_TEXT = text, TER_TIMESTAMP = localtimestamp
    from ST_SERIE s
    where s.SER_ID = t.TER_SER_ID and (s.SER_ID = id or s.SER_GUID = v_guid)
      and t.TER_BEGINN >= current_date and coalesce(t.TER_DELETED, 0) <> 1;
    retvalue := 0;
end $$;
