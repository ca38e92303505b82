-- PRC_UPDATE_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 RaumgruppeDialog.Update. Stores @kurz,
-- @name and @text of the Raumgruppe @id.
drop function if exists PRC_UPDATE_RAUMGRUPPE;
create function PRC_UPDATE_RAUMGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    text text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_RAUMGRUPPE g set RGR_KURZ = kurz, RGR_NAME = name, RGR_TEXT = text,
        RGR_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), RGR_TIMESTAMP = localtimestamp
    where g.RGR_ID = id;
    return 0;
end $$;
