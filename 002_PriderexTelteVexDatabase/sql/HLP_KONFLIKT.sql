-- Helper (PostgreSQL, for the SQL Server stand-in): the conflicts of an appointment time with
-- the appointments already booked, as ST_FEHLER rows (FEH_ID, FEH_TEXT, and the TER_ID of the other appointment): 102 holiday
-- (TER_TYP 7 on that day), 101 same patient, 104/105/106 employee/room/device already booked.
-- Appointments of the same TER_GUID (the parts of one booking) and deleted ones do not count.
drop function if exists HLP_KONFLIKT;
create function HLP_KONFLIKT(p_ter_id int, p_beginn timestamp, p_ende timestamp, p_pat_id int,
                             p_mit_id int, p_rau_id int, p_ger_id int)
returns table (FEH_ID int, FEH_TEXT text, TER_ID int)
language plpgsql stable as $$
#variable_conflict use_variable
declare
    v_guid uuid := (select t.TER_GUID from ST_TERMIN t where t.TER_ID = p_ter_id);
begin
    return query
    select f.FEH_ID, f.FEH_TEXT::text, t.TER_ID from ST_FEHLER f, ST_TERMIN t
    where (f.FEH_ID = 102 and t.TER_TYP = 7 and coalesce(t.TER_DELETED, 0) <> 1
               and t.TER_BEGINN::date = p_beginn::date)
       or (f.FEH_ID in (101, 104, 105, 106) and t.TER_ID <> coalesce(p_ter_id, -1)
                 and (v_guid is null or t.TER_GUID is distinct from v_guid)
                 and coalesce(t.TER_DELETED, 0) <> 1 and coalesce(t.TER_TYP, 0) <> 7
                 and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
                 and t.TER_BEGINN < p_ende and t.TER_ENDE > p_beginn
                 and ((f.FEH_ID = 101 and t.TER_PAT_ID = p_pat_id)
                   or (f.FEH_ID = 104 and t.TER_MIT_ID = p_mit_id)
                   or (f.FEH_ID = 105 and t.TER_RAU_ID = p_rau_id)
                   or (f.FEH_ID = 106 and t.TER_GER_ID = p_ger_id)))
    order by f.FEH_ID, t.TER_ID;
end $$;
