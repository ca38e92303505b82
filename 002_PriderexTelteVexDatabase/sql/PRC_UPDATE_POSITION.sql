-- PRC_UPDATE_POSITION (PostgreSQL, for the SQL Server stand-in): 014 XmlPosition writes the billing position
-- @id from the practice software's data. @gruppe is kept as the flag POS_GRUPPE;
-- @bg has no column.
drop function if exists PRC_UPDATE_POSITION;
create function PRC_UPDATE_POSITION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    gruppe varchar default null,
    bg varchar default null,
    name varchar default null,
    nummer varchar default null,
    zuzahlung boolean default false,
    befund boolean default false,
    einmalig boolean default false,
    hausbesuch boolean default false,
    wegepauschale boolean default false,
    kilometergeld boolean default false,
    text varchar default null,
    blanko boolean default false,
    blanko_intervalle int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_gruppe boolean := lower(coalesce(gruppe, '')) in ('1', 'true', 'j', 'ja', 'yes');
begin
    update ST_POSITION p set POS_NUMMER = nummer, POS_KURZ = kurz, POS_NAME = name, POS_TEXT = text,
        POS_BEFUND = coalesce(befund, false), POS_BLANKO = coalesce(blanko, false), POS_BLANKO_INTERVALLE = blanko_intervalle,
        POS_EINMALIG = coalesce(einmalig, false)::int, POS_GRUPPE = v_gruppe, POS_HAUSBESUCH = coalesce(hausbesuch, false),
        POS_KILOMETERGELD = coalesce(kilometergeld, false), POS_WEGEPAUSCHALE = coalesce(wegepauschale, false),
        POS_ZUZAHLUNG = coalesce(zuzahlung, false),
        POS_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), POS_TIMESTAMP = localtimestamp
    where p.POS_ID = id;
    return 0;
end $$;
