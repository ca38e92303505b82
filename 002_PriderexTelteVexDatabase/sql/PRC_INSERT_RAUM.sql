-- PRC_INSERT_RAUM (PostgreSQL, for the SQL Server stand-in): 020 RaumDialog.Insert. Inserts an active
-- room and returns the id negated; with @tagesansicht = '1' it also gets a column in the day view
-- (HLP_TAGESANSICHT).
drop function if exists PRC_INSERT_RAUM;
create function PRC_INSERT_RAUM(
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
    insert into ST_RAUM (RAU_KURZ, RAU_NAME, RAU_TEXT, RAU_TAKT, RAU_BEGINN, RAU_5IN2, RAU_STATUS, RAU_ANM_ID, RAU_TIMESTAMP)
    values (kurz, name, text, coalesce(takt, 15), beginn, coalesce("5in2", false), 'A', v_anm, localtimestamp)
    returning RAU_ID into v_id;
    if tagesansicht = '1' then
        perform HLP_TAGESANSICHT(null, v_id, null, kurz, name, v_anm);
    end if;
    return -v_id;
end $$;
