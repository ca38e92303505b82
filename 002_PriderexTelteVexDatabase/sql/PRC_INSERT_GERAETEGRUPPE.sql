-- PRC_INSERT_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GeraetegruppeDialog.Insert. Inserts an active
-- Gerätegruppe from @kurz, @name and @text and returns its id negated (the caller reads ResultId).
drop function if exists PRC_INSERT_GERAETEGRUPPE;
create function PRC_INSERT_GERAETEGRUPPE(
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
    insert into ST_GERAETEGRUPPE (GGR_KURZ, GGR_NAME, GGR_TEXT, GGR_STATUS, GGR_ANM_ID, GGR_TIMESTAMP)
    values (kurz, name, text, 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning GGR_ID into v_id;
    return -v_id;
end $$;
