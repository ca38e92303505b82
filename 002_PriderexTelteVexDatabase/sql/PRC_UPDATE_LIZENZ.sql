-- PRC_UPDATE_LIZENZ (PostgreSQL, for the SQL Server stand-in): 020 LizenzDialog stores the licence
-- fields as entered (row @id, made when missing). Whether they are valid is License's check, not this
-- procedure's.
drop function if exists PRC_UPDATE_LIZENZ;
create function PRC_UPDATE_LIZENZ(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    lizenzcode varchar default null,
    jahr int default null,
    monat int default null,
    ressourcen int default null,
    benutzer int default null,
    text varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_LIZENZ l set LIZ_KURZ = kurz, LIZ_NAME = coalesce(name, l.LIZ_NAME), LIZ_LIZENZCODE = lizenzcode, LIZ_JAHR = jahr,
        LIZ_MONAT = monat, LIZ_RESSOURCEN = ressourcen, LIZ_BENUTZER = benutzer, LIZ_TEXT = coalesce(text, l.LIZ_TEXT)
    where l.LIZ_ID = coalesce(id, (select min(x.LIZ_ID) from ST_LIZENZ x));
    if not found then
        insert into ST_LIZENZ (LIZ_KURZ, LIZ_NAME, LIZ_LIZENZCODE, LIZ_JAHR, LIZ_MONAT, LIZ_RESSOURCEN, LIZ_BENUTZER, LIZ_TEXT)
        values (kurz, name, lizenzcode, jahr, monat, ressourcen, benutzer, text);
    end if;
    return 0;
end $$;
