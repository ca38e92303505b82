-- PRC_CHECK_KONFLIKT (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm (before a
-- cell is moved) and TerminMultiDialog (colour of each resource) ask whether the appointment
-- @id would conflict at @beginn..@ende with the given staff/room/device. The first conflict is
-- reported as its ST_FEHLER error (102 holiday, 101 patient, 104-106 resource booked). A
-- cancelled or deleted @status never conflicts. @multi and @checkplan are accepted as passed.
drop function if exists PRC_CHECK_KONFLIKT;
create function PRC_CHECK_KONFLIKT(
    anm_id int default null, id int default null, beginn timestamp default null, ende timestamp default null,
    mit_id int default null, rau_id int default null, ger_id int default null,
    status varchar default null, multi boolean default null, checkplan boolean default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_feh int;
begin
    if coalesce(status, '') not in ('GELOESCHT', 'ABGESAGT') then
        select k.FEH_ID into v_feh
        from HLP_KONFLIKT(id, beginn, ende, (select t.TER_PAT_ID from ST_TERMIN t where t.TER_ID = id),
                          nullif(mit_id, 0), nullif(rau_id, 0), nullif(ger_id, 0)) k
        order by k.FEH_ID limit 1;
    end if;
    if v_feh is not null then
        retvalue := HLP_ERROR(v_feh, 'PRC_CHECK_KONFLIKT');
    else
        retvalue := 0;
    end if;
end $$;
