-- PRC_INSERT_QUALIFIKATION (PostgreSQL, for the SQL Server stand-in): 020 QualifikationDialog.Insert.
-- Inserts an active qualification of the Berufsgruppe @ber_id and returns its id negated.
drop function if exists PRC_INSERT_QUALIFIKATION;
create function PRC_INSERT_QUALIFIKATION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ber_id int default null,
    kurz varchar default null,
    name varchar default null,
    text text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_QUALIFIKATION (QUA_BER_ID, QUA_KURZ, QUA_NAME, QUA_TEXT, QUA_STATUS, QUA_ANM_ID, QUA_TIMESTAMP)
    values (ber_id, kurz, name, text, 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning QUA_ID into v_id;
    return -v_id;
end $$;
