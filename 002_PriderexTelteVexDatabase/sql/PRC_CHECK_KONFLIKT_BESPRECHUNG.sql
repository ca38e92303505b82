-- PRC_CHECK_KONFLIKT_BESPRECHUNG (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm
-- asks before a meeting (Besprechung) @id is moved to @beginn..@ende whether one of the
-- resources of its parts (same TER_GUID) is booked then; the first conflict is the error.
drop function if exists PRC_CHECK_KONFLIKT_BESPRECHUNG;
create function PRC_CHECK_KONFLIKT_BESPRECHUNG(
    anm_id int default null, id int default null, beginn timestamp default null, ende timestamp default null,
    status varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_feh int;
begin
    if coalesce(status, '') not in ('GELOESCHT', 'ABGESAGT') then
        select min(k.FEH_ID) into v_feh
        from ST_TERMIN t
        cross join lateral HLP_KONFLIKT(t.TER_ID, beginn, ende, t.TER_PAT_ID, t.TER_MIT_ID, t.TER_RAU_ID, t.TER_GER_ID) k
        where t.TER_ID = id or t.TER_GUID = (select x.TER_GUID from ST_TERMIN x where x.TER_ID = id);
    end if;
    if v_feh is not null then
        retvalue := HLP_ERROR(v_feh, 'PRC_CHECK_KONFLIKT_BESPRECHUNG');
    else
        retvalue := 0;
    end if;
end $$;
