-- PRC_INSERT_MITARBEITER_BERUFSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog and MainModule add the Berufsgruppe @ber_id to the employee @mit_id
-- (once; an existing pair is kept) and get the row's id negated.
drop function if exists PRC_INSERT_MITARBEITER_BERUFSGRUPPE;
create function PRC_INSERT_MITARBEITER_BERUFSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null,
    ber_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    select x.MBE_ID into v_id from ST_MITARBEITER_BERUFSGRUPPE x where x.MBE_MIT_ID = mit_id and x.MBE_BER_ID = ber_id;
    if v_id is null then
        insert into ST_MITARBEITER_BERUFSGRUPPE (MBE_MIT_ID, MBE_BER_ID) values (mit_id, ber_id)
        returning MBE_ID into v_id;
    end if;
    return -v_id;
end $$;
