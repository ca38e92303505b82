-- PRC_INSERT_MANDANT (PostgreSQL, for the SQL Server stand-in): 014 XmlMandant inserts an active client
-- (@kurz, @name, @ik) and returns its id negated. @text has no column and is not kept.
drop function if exists PRC_INSERT_MANDANT;
create function PRC_INSERT_MANDANT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kurz varchar default null,
    name varchar default null,
    text varchar default null,
    ik varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_MANDANT (MAN_KURZ, MAN_NAME, MAN_IK, MAN_ORDNER, MAN_STATUS, MAN_ANM_ID, MAN_TIMESTAMP)
    values (kurz, name, ik, '', 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning MAN_ID into v_id;
    return -v_id;
end $$;
