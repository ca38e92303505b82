-- PRC_INSERT_MITARBEITER_QUALIFIKATION (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog add the Qualifikation @qua_id to the employee @mit_id
-- (once; an existing pair is kept) and get the row's id negated.
drop function if exists PRC_INSERT_MITARBEITER_QUALIFIKATION;
create function PRC_INSERT_MITARBEITER_QUALIFIKATION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null,
    qua_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    select x.MQU_ID into v_id from ST_MITARBEITER_QUALIFIKATION x where x.MQU_MIT_ID = mit_id and x.MQU_QUA_ID = qua_id;
    if v_id is null then
        insert into ST_MITARBEITER_QUALIFIKATION (MQU_MIT_ID, MQU_QUA_ID) values (mit_id, qua_id)
        returning MQU_ID into v_id;
    end if;
    return -v_id;
end $$;
