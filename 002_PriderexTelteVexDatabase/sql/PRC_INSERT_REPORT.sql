-- PRC_INSERT_REPORT (PostgreSQL, for the SQL Server stand-in): 020 MainModule.InsertReport stores a
-- report layout (@name, @text, @datum, @kommentar, @bereich, @status) and returns its new id as a
-- negative return value.
drop function if exists PRC_INSERT_REPORT;
create function PRC_INSERT_REPORT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    name varchar default null,
    text text default null,
    datum timestamp default null,
    kommentar varchar default null,
    bereich varchar default null,
    status varchar default null) returns int
language plpgsql as $$
declare
    v_id int;
begin
    insert into ST_REPORT (REP_NAME, REP_TEXT, REP_DATUM, REP_STATUS, REP_KOMMENTAR, REP_BEREICH, REP_VERSION, REP_KUNDE, REP_ANM_ID, REP_TIMESTAMP)
    values (name, text, coalesce(datum, localtimestamp), coalesce(status, 'A'), kommentar, bereich, 0, false,
            HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning REP_ID into v_id;
    return -v_id;
end $$;
