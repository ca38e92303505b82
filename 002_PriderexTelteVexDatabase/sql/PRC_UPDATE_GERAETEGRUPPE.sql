-- PRC_UPDATE_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GeraetegruppeDialog.Update. Stores @kurz,
-- @name and @text of the Gerätegruppe @id.
drop function if exists PRC_UPDATE_GERAETEGRUPPE;
create function PRC_UPDATE_GERAETEGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    text text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_GERAETEGRUPPE g set GGR_KURZ = kurz, GGR_NAME = name, GGR_TEXT = text,
        GGR_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), GGR_TIMESTAMP = localtimestamp
    where g.GGR_ID = id;
    return 0;
end $$;
