-- PRC_CHECK_RESSOURCE_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm asks
-- before appointment @id is moved to staff @mit_id, room @rau_id, device @ger_id whether they fit
-- its service: 11/12/13 when the service needs an employee (LEI_BER_ID or LEI_QUA_ID), room
-- (LEI_RGR_ID) or device (LEI_GGR_ID) and none is given, 14/15/16 when one is given that the
-- service does not need (the caller lets the user keep it).
drop function if exists PRC_CHECK_RESSOURCE_TERMIN;
create function PRC_CHECK_RESSOURCE_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null,
    mit_id int default null, rau_id int default null, ger_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_lei ST_LEISTUNG%rowtype;
    v_feh int;
begin
    select l.* into v_lei from ST_TERMIN t join ST_LEISTUNG l on l.LEI_ID = t.TER_LEI_ID where t.TER_ID = id;
    if v_lei.LEI_ID is not null then
        v_feh := case
            when coalesce(v_lei.LEI_BER_ID, v_lei.LEI_QUA_ID) is not null and nullif(mit_id, 0) is null then 11
            when v_lei.LEI_RGR_ID is not null and nullif(rau_id, 0) is null then 12
            when v_lei.LEI_GGR_ID is not null and nullif(ger_id, 0) is null then 13
            when coalesce(v_lei.LEI_BER_ID, v_lei.LEI_QUA_ID) is null and nullif(mit_id, 0) is not null then 14
            when v_lei.LEI_RGR_ID is null and nullif(rau_id, 0) is not null then 15
            when v_lei.LEI_GGR_ID is null and nullif(ger_id, 0) is not null then 16 end;
    end if;
    if v_feh is null then
        retvalue := 0;
    else
        retvalue := HLP_ERROR(v_feh, 'PRC_CHECK_RESSOURCE_TERMIN');
    end if;
end $$;
