-- PRC_INIT_RAUM_ZEITRAUM (PostgreSQL, for the SQL Server stand-in): 020 RaumDialog and PlanDialog rebuild the free
-- slots (ST_TERMIN_INIT, HLP_INIT_TAG) of the room @rau_id for each day from @beginn (default today) to
-- @ende (default today plus @horizont days, the appointment horizon) after its plan changed.
drop function if exists PRC_INIT_RAUM_ZEITRAUM;
create function PRC_INIT_RAUM_ZEITRAUM(
    rau_id int default null,
    beginn timestamp default null,
    ende timestamp default null,
    horizont int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_tag timestamp;
begin
    for v_tag in select generate_series(date_trunc('day', coalesce(beginn, localtimestamp)),
                                        date_trunc('day', coalesce(ende, localtimestamp + make_interval(days => coalesce(horizont, 42)))),
                                        interval '1 day')
    loop
        perform HLP_INIT_TAG(null, rau_id, null, v_tag);
    end loop;
    return 0;
end $$;
