-- PRC_UPDATE_TERMIN_MAILED (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm and 002
-- DbTermin mark appointment @id as sent by e-mail (@mailed).
drop function if exists PRC_UPDATE_TERMIN_MAILED;
create function PRC_UPDATE_TERMIN_MAILED(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    mailed boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN t set TER_MAILED = mailed, TER_NOTRIGGER = 1 where t.TER_ID = id;
    retvalue := 0;
end $$;
