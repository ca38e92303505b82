-- PRC_INSERT_GERAET (PostgreSQL, for the SQL Server stand-in): 020 GeraetDialog.Insert. Inserts an active
-- device and returns the id negated; with @tagesansicht = '1' it also gets a column in the day view
-- (HLP_TAGESANSICHT).
drop function if exists PRC_INSERT_GERAET;
create function PRC_INSERT_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kurz varchar default null,
    name varchar default null,
    takt int default null,
    "5in2" boolean default false,
    beginn timestamp default null,
    text text default null,
    tagesansicht varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_anm int := HLP_ANMELDUNG(ben_kurz, anm_zeit);
    v_id int;
begin
    insert into ST_GERAET (GER_KURZ, GER_NAME, GER_TEXT, GER_TAKT, GER_BEGINN, GER_5IN2, GER_STATUS, GER_ANM_ID, GER_TIMESTAMP)
    values (kurz, name, text, coalesce(takt, 15), beginn, coalesce("5in2", false), 'A', v_anm, localtimestamp)
    returning GER_ID into v_id;
    if tagesansicht = '1' then
        perform HLP_TAGESANSICHT(null, null, v_id, kurz, name, v_anm);
    end if;
    return -v_id;
end $$;
