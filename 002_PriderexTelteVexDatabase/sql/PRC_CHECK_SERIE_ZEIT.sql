-- PRC_CHECK_SERIE_ZEIT (PostgreSQL, for the SQL Server stand-in): 002 DbSerie.CheckSerieZeit asks
-- whether the staff, room and device of series @ser_id are free on @datum at its time; the
-- error is the first of 104/105/106 (booked).
drop function if exists PRC_CHECK_SERIE_ZEIT;
create function PRC_CHECK_SERIE_ZEIT(
    ben_kurz varchar default null, anm_zeit varchar default null, datum timestamp default null,
    ser_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ser ST_SERIE%rowtype;
    v_beginn timestamp;
    v_feh int;
begin
    select * into v_ser from ST_SERIE s where s.SER_ID = ser_id;
    v_beginn := date_trunc('day', datum) + (coalesce(v_ser.SER_BEGINN, datum) - date_trunc('day', coalesce(v_ser.SER_BEGINN, datum)));
    select min(k.FEH_ID) into v_feh from HLP_KONFLIKT(null, v_beginn, v_beginn + make_interval(mins => coalesce(v_ser.SER_DAUER, 0)),
        null, v_ser.SER_MIT_ID, v_ser.SER_RAU_ID, v_ser.SER_GER_ID) k where k.FEH_ID between 104 and 106;
    if v_feh is null then
        retvalue := 0;
    else
        retvalue := HLP_ERROR(v_feh, 'PRC_CHECK_SERIE_ZEIT');
    end if;
end $$;
