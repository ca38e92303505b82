-- PRC_GET_ORT (PostgreSQL, for the SQL Server stand-in): 002 DbPlz reads the town of postal code @plz
-- in @land into the output @ort (null when the code is unknown).
drop function if exists PRC_GET_ORT;
create function PRC_GET_ORT(
    anm_id int default null,
    land varchar default null,
    plz varchar default null,
    inout ort varchar default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    ort := (select z.PLZ_ORT from ST_PLZ z where coalesce(z.PLZ_LAND, '') = coalesce(land, '') and z.PLZ_PLZ = plz
            order by z.PLZ_ID desc limit 1);
    retvalue := 0;
end $$;
