-- PRC_CHECK_SERIE_INIT (PostgreSQL, for the SQL Server stand-in): 002 DbSerie asks whether series
-- @ser_id may still be booked on @datum: error 39 when it is deleted, discontinued or ended then.
drop function if exists PRC_CHECK_SERIE_INIT;
create function PRC_CHECK_SERIE_INIT(
    ben_kurz varchar default null, anm_zeit varchar default null, ser_id int default null,
    datum timestamp default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_SERIE s where s.SER_ID = ser_id and coalesce(s.SER_STATUS, '') <> 'GELOESCHT'
               and s.SER_ABGESETZT is null and (s.SER_ENDE is null or s.SER_ENDE::date >= datum::date)) then
        retvalue := 0;
    else
        retvalue := HLP_ERROR(39, 'PRC_CHECK_SERIE_INIT');
    end if;
end $$;
