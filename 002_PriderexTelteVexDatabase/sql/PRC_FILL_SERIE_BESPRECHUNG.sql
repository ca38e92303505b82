-- PRC_FILL_SERIE_BESPRECHUNG (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog lists the
-- participants of meeting series @ser_id: the series of its SER_GUID (SER_ID, SER_MIT_ID,
-- SER_RAU_ID, SER_GER_ID with their short names), deleted ones too with @deleted.
drop function if exists PRC_FILL_SERIE_BESPRECHUNG;
create function PRC_FILL_SERIE_BESPRECHUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    ser_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select s.*, m.MIT_KURZ, r.RAU_KURZ, g.GER_KURZ
               from ST_SERIE s
               left join ST_MITARBEITER m on m.MIT_ID = s.SER_MIT_ID
               left join ST_RAUM r on r.RAU_ID = s.SER_RAU_ID
               left join ST_GERAET g on g.GER_ID = s.SER_GER_ID
               where s.SER_GUID = (select x.SER_GUID from ST_SERIE x where x.SER_ID = ser_id)
                 and (coalesce(deleted, false) or coalesce(s.SER_STATUS, '') <> 'GELOESCHT')
               order by s.SER_SORT, s.SER_ID;
    return next c;
end $$;
