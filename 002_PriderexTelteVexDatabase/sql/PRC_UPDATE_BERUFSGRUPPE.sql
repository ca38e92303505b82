-- PRC_UPDATE_BERUFSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 BerufsgruppeDialog.Update. Stores @kurz,
-- @name and @text of the Berufsgruppe @id.
drop function if exists PRC_UPDATE_BERUFSGRUPPE;
create function PRC_UPDATE_BERUFSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    text text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_BERUFSGRUPPE g set BER_KURZ = kurz, BER_NAME = name, BER_TEXT = text,
        BER_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), BER_TIMESTAMP = localtimestamp
    where g.BER_ID = id;
    return 0;
end $$;
