-- UDF_GET_RESSOURCE_ZEIT_URLAUB (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub counts a day as
-- a leave day when the employee p_mit_id works on p_datum: the minutes of working time (plan status
-- 201 ARBEITSZEIT) of that day, from the day plan (ST_PLAN type 2) or else the weekly plan (type 1)
-- valid that day, as HLP_INIT_TAG reads them; 0 on a holiday (appointment of type 7) or without
-- working time.
drop function if exists UDF_GET_RESSOURCE_ZEIT_URLAUB;
create function UDF_GET_RESSOURCE_ZEIT_URLAUB(p_datum timestamp, p_mit_id int) returns int
language plpgsql stable as $$
declare
    v_tag timestamp := date_trunc('day', p_datum);
    v_ts timestamp;
begin
    if p_datum is null or p_mit_id is null then
        return 0;
    end if;
    if exists (select 1 from ST_TERMIN t where t.TER_TYP = 7 and coalesce(t.TER_DELETED, 0) <> 1 and t.TER_BEGINN::date = v_tag::date) then
        return 0;
    end if;
    if exists (select 1 from ST_PLAN p where p.PLA_TYP = 2 and p.PLA_MIT_ID = p_mit_id and date_trunc('day', p.PLA_BEGINN) = v_tag) then
        return coalesce((select sum(extract(epoch from p.PLA_ENDE - p.PLA_BEGINN) / 60)::int from ST_PLAN p
                         where p.PLA_TYP = 2 and p.PLA_MIT_ID = p_mit_id and date_trunc('day', p.PLA_BEGINN) = v_tag
                           and p.PLA_WERT = 201 and p.PLA_ENDE > p.PLA_BEGINN), 0);
    end if;
    select max(p.PLA_TIMESTAMP) into v_ts from ST_PLAN p
    where p.PLA_TYP = 1 and p.PLA_MIT_ID = p_mit_id and p.PLA_TIMESTAMP < v_tag + interval '1 day';
    return coalesce((select sum(extract(epoch from p.PLA_ENDE - p.PLA_BEGINN) / 60)::int from ST_PLAN p
                     where p.PLA_TYP = 1 and p.PLA_MIT_ID = p_mit_id and p.PLA_TIMESTAMP = v_ts
                       and p.PLA_WOCHENTAG = extract(isodow from v_tag) and p.PLA_WERT = 201 and p.PLA_ENDE > p.PLA_BEGINN), 0);
end $$;
