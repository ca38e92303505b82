-- PRC_UPDATE_TERMIN_AUTOADJUST (PostgreSQL, for the SQL Server stand-in): 002 DbTermin (setting
-- AutoAdjust) lines up the parts of booking @ter_guid one after the other in their order
-- (TER_FOLGE, then begin): each part starts when the one before it ends.
drop function if exists PRC_UPDATE_TERMIN_AUTOADJUST;
create function PRC_UPDATE_TERMIN_AUTOADJUST(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_guid uuid default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    r record;
    v_next timestamp;
begin
    for r in select t.TER_ID, t.TER_BEGINN, t.TER_DAUER from ST_TERMIN t
             where t.TER_GUID = ter_guid and coalesce(t.TER_DELETED, 0) <> 1
             order by coalesce(t.TER_FOLGE, 0), t.TER_BEGINN, t.TER_ID loop
        if v_next is not null and r.TER_BEGINN <> v_next then
            update ST_TERMIN t set TER_BEGINN = v_next,
                TER_ENDE = v_next + make_interval(mins => coalesce(r.TER_DAUER, 0)), TER_TIMESTAMP = localtimestamp
            where t.TER_ID = r.TER_ID;
            r.TER_BEGINN := v_next;
        end if;
        v_next := r.TER_BEGINN + make_interval(mins => coalesce(r.TER_DAUER, 0));
    end loop;
    retvalue := 0;
end $$;
