-- PRC_CHECK_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog asks before group
-- @id is deleted; appointments of the group from today on block it (error 41 text replaced by
-- a fitting one).
drop function if exists PRC_CHECK_GRUPPE;
create function PRC_CHECK_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_GRU_ID = id and coalesce(t.TER_DELETED, 0) <> 1
               and t.TER_BEGINN >= current_date) then
        retvalue := HLP_ERROR(41, 'PRC_CHECK_GRUPPE', 'Es sind noch Termine für die Gruppe geplant.');
    else
        retvalue := 0;
    end if;
end $$;
