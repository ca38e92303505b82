-- Trigger TRG_ST_TERMIN_PROTOKOLL on ST_TERMIN (PostgreSQL, for the SQL Server stand-in). While
-- the appointment log is switched on (ST_AUSWAHL FeatureToggle/Terminprotokoll), a new appointment
-- is logged in ST_TERMIN_PROTOKOLL as created (TPR_TYP 1, TerminProtokollTyp.ANGELEGT) and a
-- removed row with TPR_TYP 0 and the text "entfernt"; changes are logged by the program itself
-- (PRC_INSERT_TERMIN_PROTOKOLL*).
drop trigger if exists TRG_ST_TERMIN_PROTOKOLL on ST_TERMIN;
drop function if exists TRG_ST_TERMIN_PROTOKOLL;
create function TRG_ST_TERMIN_PROTOKOLL() returns trigger
language plpgsql as $$
#variable_conflict use_variable
declare
    r ST_TERMIN%rowtype;
begin
    if not exists (select 1 from ST_AUSWAHL a where a.AUS_GRUPPE = 'FeatureToggle' and a.AUS_NAME = 'Terminprotokoll'
                   and lower(coalesce(nullif(a.AUS_TEXT, ''), a.AUS_WERT, '')) in ('true', '1')) then
        return null;
    end if;
    if tg_op = 'DELETE' then
        r := old;
    else
        r := new;
    end if;
    insert into ST_TERMIN_PROTOKOLL (TER_ID, TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE, TER_PAT_ID,
        TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_LEI_KURZ, TPR_TYP, TPR_TEXT, TPR_BEN_KURZ, TPR_ANM_ID, TPR_ZEIT)
    values (r.TER_ID, r.TER_GUID, r.TER_TYP, r.TER_STATUS, r.TER_BEGINN, r.TER_ENDE, r.TER_PAT_ID, r.TER_MIT_ID,
        r.TER_RAU_ID, r.TER_GER_ID, r.TER_LEI_KURZ, case when tg_op = 'DELETE' then 0 else 1 end,
        case when tg_op = 'DELETE' then 'entfernt' end, r.TER_BEN_KURZ, r.TER_ANM_ID, localtimestamp);
    return null;
end $$;
create trigger TRG_ST_TERMIN_PROTOKOLL after insert or delete on ST_TERMIN
for each row execute function TRG_ST_TERMIN_PROTOKOLL();
