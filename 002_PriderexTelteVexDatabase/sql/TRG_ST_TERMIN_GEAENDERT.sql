-- Trigger TRG_ST_TERMIN_GEAENDERT on ST_TERMIN (PostgreSQL, for the SQL Server stand-in). Marks an
-- appointment made or changed in TelteVex as to be sent by the web sync (Modified = 1, which 023's
-- AppointmentController reads). A row that the sync writes itself (021 TerminRepository, with
-- TER_NOTRIGGER = 1) keeps the Modified it brings, as does a change that sets Modified. It fires
-- before TRG_ST_TERMIN_HISTORIE (the names' order), which resets TER_NOTRIGGER on update; on insert
-- the flag is reset here.
drop trigger if exists TRG_ST_TERMIN_GEAENDERT on ST_TERMIN;
drop function if exists TRG_ST_TERMIN_GEAENDERT;
create function TRG_ST_TERMIN_GEAENDERT() returns trigger
language plpgsql as $$
begin
    if coalesce(new.TER_NOTRIGGER, 0) = 1 then
        if tg_op = 'INSERT' then
            new.TER_NOTRIGGER := 0;
        end if;
    elsif tg_op = 'INSERT' or new.Modified is not distinct from old.Modified then
        new.Modified := 1;
    end if;
    return new;
end $$;
create trigger TRG_ST_TERMIN_GEAENDERT before insert or update on ST_TERMIN
for each row execute function TRG_ST_TERMIN_GEAENDERT();
