-- PRC_FILL_PLAN (PostgreSQL, for the SQL Server stand-in): the practice's weekly plan (ST_PLAN rows of
-- type 1 without resource) in the version valid today (the latest PLA_TIMESTAMP up to now, else the
-- first one), only the rows of status @wert when given (020 MainForm asks for 101, the opening hours).
-- The resource dialogs and EinstellungenDialog show it as blocked times.
drop function if exists PRC_FILL_PLAN;
create function PRC_FILL_PLAN(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    wert int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_ts timestamp;
begin
    select coalesce(max(p.PLA_TIMESTAMP) filter (where p.PLA_TIMESTAMP <= localtimestamp), min(p.PLA_TIMESTAMP)) into v_ts
    from ST_PLAN p
    where p.PLA_TYP = 1 and p.PLA_MIT_ID is null and p.PLA_RAU_ID is null and p.PLA_GER_ID is null;
    open c for select * from ST_PLAN p
               where p.PLA_TYP = 1 and p.PLA_MIT_ID is null and p.PLA_RAU_ID is null and p.PLA_GER_ID is null
                 and p.PLA_TIMESTAMP = v_ts and (wert is null or p.PLA_WERT = wert)
               order by p.PLA_WOCHENTAG, p.PLA_BEGINN;
    return next c;
end $$;
