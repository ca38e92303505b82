-- PRC_INSERT_POSITION (PostgreSQL, for the SQL Server stand-in): 014 XmlPosition inserts an active billing
-- position from the practice software's data and returns its id negated. @gruppe is kept as the flag POS_GRUPPE;
-- @bg has no column.
drop function if exists PRC_INSERT_POSITION;
create function PRC_INSERT_POSITION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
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
    v_id int;
    v_gruppe boolean := lower(coalesce(gruppe, '')) in ('1', 'true', 'j', 'ja', 'yes');
begin
    insert into ST_POSITION (POS_NUMMER, POS_KURZ, POS_NAME, POS_TEXT, POS_STATUS, POS_BEFUND, POS_BLANKO, POS_BLANKO_INTERVALLE,
        POS_EINMALIG, POS_GRUPPE, POS_HAUSBESUCH, POS_KILOMETERGELD, POS_WEGEPAUSCHALE, POS_ZUZAHLUNG, POS_ANM_ID, POS_TIMESTAMP)
    values (nummer, kurz, name, text, 'A', coalesce(befund, false), coalesce(blanko, false), blanko_intervalle,
        coalesce(einmalig, false)::int, v_gruppe, coalesce(hausbesuch, false), coalesce(kilometergeld, false),
        coalesce(wegepauschale, false), coalesce(zuzahlung, false), HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning POS_ID into v_id;
    return -v_id;
end $$;
