-- PRC_INSERT_BERUFSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 BerufsgruppeDialog.Insert. Inserts an active
-- Berufsgruppe from @kurz, @name and @text and returns its id negated (the caller reads ResultId).
drop function if exists PRC_INSERT_BERUFSGRUPPE;
create function PRC_INSERT_BERUFSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kurz varchar default null,
    name varchar default null,
    text text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_BERUFSGRUPPE (BER_KURZ, BER_NAME, BER_TEXT, BER_STATUS, BER_ANM_ID, BER_TIMESTAMP)
    values (kurz, name, text, 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning BER_ID into v_id;
    return -v_id;
end $$;
