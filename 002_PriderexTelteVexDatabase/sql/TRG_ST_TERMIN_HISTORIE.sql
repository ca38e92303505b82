-- Trigger TRG_ST_TERMIN_HISTORIE on ST_TERMIN (PostgreSQL, for the SQL Server stand-in). Before an
-- update: a row written with TER_NOTRIGGER = 1 (002 DbTermin, DbSerie and the procedures that only
-- fix copied values) has the flag reset to 0 and nothing else happens. Any other change of status,
-- time, length or staff/room/device is noted in ST_TERMIN_HISTORIE with the user and login the
-- row names, and TER_TIMESTAMP becomes the time of the change.
drop trigger if exists TRG_ST_TERMIN_HISTORIE on ST_TERMIN;
drop function if exists TRG_ST_TERMIN_HISTORIE;
create function TRG_ST_TERMIN_HISTORIE() returns trigger
language plpgsql as $$
#variable_conflict use_variable
declare
    v_text text;
begin
    if coalesce(new.TER_NOTRIGGER, 0) = 1 then
        new.TER_NOTRIGGER := 0;
        return new;
    end if;
    v_text := concat_ws(', ',
        case when new.TER_STATUS is distinct from old.TER_STATUS then 'Status ' || coalesce(old.TER_STATUS, '') || ' -> ' || coalesce(new.TER_STATUS, '') end,
        case when new.TER_BEGINN is distinct from old.TER_BEGINN then 'Beginn ' || coalesce(to_char(old.TER_BEGINN, 'DD.MM.YYYY HH24:MI'), '') || ' -> ' || coalesce(to_char(new.TER_BEGINN, 'DD.MM.YYYY HH24:MI'), '') end,
        case when new.TER_DAUER is distinct from old.TER_DAUER then 'Dauer ' || coalesce(old.TER_DAUER::text, '') || ' -> ' || coalesce(new.TER_DAUER::text, '') end,
        case when new.TER_MIT_ID is distinct from old.TER_MIT_ID then 'Mitarbeiter ' || coalesce(old.TER_MIT_KURZ, '') || ' -> ' || coalesce((select m.MIT_KURZ from ST_MITARBEITER m where m.MIT_ID = new.TER_MIT_ID), '') end,
        case when new.TER_RAU_ID is distinct from old.TER_RAU_ID then 'Raum ' || coalesce(old.TER_RAU_KURZ, '') || ' -> ' || coalesce((select r.RAU_KURZ from ST_RAUM r where r.RAU_ID = new.TER_RAU_ID), '') end,
        case when new.TER_GER_ID is distinct from old.TER_GER_ID then 'Gerät ' || coalesce(old.TER_GER_KURZ, '') || ' -> ' || coalesce((select g.GER_KURZ from ST_GERAET g where g.GER_ID = new.TER_GER_ID), '') end);
    if v_text > '' then
        insert into ST_TERMIN_HISTORIE (TER_ID, THI_TEXT, THI_BEN_KURZ, THI_ANM_ID, THI_ZEIT)
        values (new.TER_ID, v_text, new.TER_BEN_KURZ, new.TER_ANM_ID, localtimestamp);
        new.TER_TIMESTAMP := localtimestamp;
    end if;
    return new;
end $$;
create trigger TRG_ST_TERMIN_HISTORIE before update on ST_TERMIN
for each row execute function TRG_ST_TERMIN_HISTORIE();
