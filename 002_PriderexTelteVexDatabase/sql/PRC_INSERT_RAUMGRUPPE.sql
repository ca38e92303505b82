-- PRC_INSERT_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 RaumgruppeDialog.Insert. Inserts an active
-- Raumgruppe from @kurz, @name and @text and returns its id negated (the caller reads ResultId).
drop function if exists PRC_INSERT_RAUMGRUPPE;
create function PRC_INSERT_RAUMGRUPPE(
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
    insert into ST_RAUMGRUPPE (RGR_KURZ, RGR_NAME, RGR_TEXT, RGR_STATUS, RGR_ANM_ID, RGR_TIMESTAMP)
    values (kurz, name, text, 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning RGR_ID into v_id;
    return -v_id;
end $$;
