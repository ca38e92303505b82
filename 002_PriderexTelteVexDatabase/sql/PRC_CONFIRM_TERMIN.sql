-- PRC_CONFIRM_TERMIN (PostgreSQL, for the SQL Server stand-in): 002 DbTermin.ConfirmTermin, called
-- by 020 CalendarForm once a booking made with @temp is kept: the appointment @id (or all of
-- booking @guid) is no longer temporary.
drop function if exists PRC_CONFIRM_TERMIN;
create function PRC_CONFIRM_TERMIN(anm_id int default null, id int default null, guid uuid default null,
                                   out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN t set TER_TEMP = false, TER_NOTRIGGER = 1
    where t.TER_ID = id or (guid is not null and t.TER_GUID = guid);
    retvalue := 0;
end $$;
