-- PRC_UPDATE_AUSWAHL (PostgreSQL, for the SQL Server stand-in): 002 DbSetting.Write/Reset. Stores
-- @wert (or, for values over 1000 characters, @text) under @gruppe/@name with type @typ; an empty
-- @text is stored as null so that DbSetting.Read falls back to AUS_WERT.
drop function if exists PRC_UPDATE_AUSWAHL;
create function PRC_UPDATE_AUSWAHL(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    typ int default null,
    gruppe varchar default null,
    name varchar default null,
    wert varchar default null,
    text text default null) returns int
language plpgsql as $$
declare
    v_anm int := HLP_ANMELDUNG(ben_kurz, anm_zeit);
begin
    update ST_AUSWAHL a
    set AUS_TYP = coalesce(typ, a.AUS_TYP), AUS_WERT = wert, AUS_TEXT = nullif(text, ''),
        AUS_ANM_ID = v_anm, AUS_TIMESTAMP = localtimestamp
    where a.AUS_GRUPPE = gruppe and a.AUS_NAME = name;
    if not found then
        insert into ST_AUSWAHL (AUS_TYP, AUS_GRUPPE, AUS_FOLGE, AUS_NAME, AUS_WERT, AUS_TEXT, AUS_ANM_ID, AUS_TIMESTAMP)
        values (coalesce(typ, 0), gruppe, 0, name, wert, nullif(text, ''), v_anm, localtimestamp);
    end if;
    return 0;
end $$;
