-- PRC_PUT_PLZ (PostgreSQL, for the SQL Server stand-in): 002 DbPlz and 014 XmlPatient store the town
-- @ort of postal code @plz in @land (ST_PLZ), replacing an earlier town of that code.
drop function if exists PRC_PUT_PLZ;
create function PRC_PUT_PLZ(
    anm_id int default null,
    land varchar default null,
    plz varchar default null,
    ort varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if coalesce(plz, '') = '' or coalesce(ort, '') = '' then
        return 0;
    end if;
    update ST_PLZ z set PLZ_ORT = ort where coalesce(z.PLZ_LAND, '') = coalesce(land, '') and z.PLZ_PLZ = plz;
    if not found then
        insert into ST_PLZ (PLZ_LAND, PLZ_PLZ, PLZ_ORT) values (land, plz, ort);
    end if;
    return 0;
end $$;
