-- Triggers TRG_ST_TERMIN_AUFTRAG on ST_TERMIN and ST_TERMIN_GRUPPE (PostgreSQL, for the SQL Server
-- stand-in). When an appointment or a group place is booked, removed, or changes its prescription,
-- status, deleted flag, time or visit (TER_GUID), the prescriptions it belonged to and belongs to
-- now are recounted (PRC_RECALC_AUFTRAG), so their open counts and status follow it; 020
-- CalendarForm recounts after adding a group place "da sich via Trigger der Status geändert haben könnte".
drop trigger if exists TRG_ST_TERMIN_AUFTRAG on ST_TERMIN;
drop trigger if exists TRG_ST_TERMIN_AUFTRAG on ST_TERMIN_GRUPPE;
drop function if exists TRG_ST_TERMIN_AUFTRAG;
create function TRG_ST_TERMIN_AUFTRAG() returns trigger
language plpgsql as $$
begin
    if tg_op <> 'INSERT' and old.TER_AUF_ID is not null then
        perform PRC_RECALC_AUFTRAG(id => old.TER_AUF_ID);
    end if;
    if tg_op <> 'DELETE' and new.TER_AUF_ID is not null and (tg_op = 'INSERT' or new.TER_AUF_ID is distinct from old.TER_AUF_ID) then
        perform PRC_RECALC_AUFTRAG(id => new.TER_AUF_ID);
    end if;
    return null;
end $$;
create trigger TRG_ST_TERMIN_AUFTRAG after insert or delete or update of TER_AUF_ID, TER_STATUS, TER_DELETED, TER_BEGINN, TER_GUID on ST_TERMIN
for each row execute function TRG_ST_TERMIN_AUFTRAG();
create trigger TRG_ST_TERMIN_AUFTRAG after insert or delete or update of TER_AUF_ID, TER_STATUS, TER_DELETED, TER_BEGINN on ST_TERMIN_GRUPPE
for each row execute function TRG_ST_TERMIN_AUFTRAG();
