-- PRC_INIT_SERIE (PostgreSQL, for the SQL Server stand-in): 020 SerieBuchenDialog, MainModule and
-- SerienVerlaengernBackgroundWorker book the dates of series @ser_id after @ser_maxbeginn (all
-- from its start when null) up to its end and at most the appointment horizon (ST_AUSWAHL
-- Global/TerminHorizont, 42 days) from today; the parts of one date (series with the same
-- SER_GUID booked on it) share a TER_GUID. Holidays are left out; dates whose resources are
-- booked are skipped. A deleted or discontinued series books nothing.
drop function if exists PRC_INIT_SERIE;
create function PRC_INIT_SERIE(
    ben_kurz varchar default null, anm_zeit varchar default null, ser_id int default null,
    ser_maxbeginn timestamp default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ser ST_SERIE%rowtype;
    v_bis timestamp;
    d record;
    v_ter int;
    v_guid uuid;
begin
    retvalue := 0;
    select * into v_ser from ST_SERIE s where s.SER_ID = ser_id;
    if v_ser.SER_ID is null or coalesce(v_ser.SER_STATUS, '') = 'GELOESCHT' or v_ser.SER_ABGESETZT is not null then
        return;
    end if;
    v_bis := current_date + make_interval(days => coalesce((select nullif(a.AUS_WERT, '')::int from ST_AUSWAHL a
             where a.AUS_GRUPPE = 'Global' and a.AUS_NAME = 'TerminHorizont' limit 1), 42));
    for d in select u.SEL_BEGINN from UDF_PARSE_SERIE(v_ser.SER_MUSTER, ser_id,
                 coalesce(ser_maxbeginn + interval '1 minute', v_ser.SER_STARTDATUM, v_ser.SER_BEGINN)) u
             where u.SEL_RESERVE = 0 and u.SEL_BEGINN <= v_bis
               and (split_part(split_part(v_ser.SER_MUSTER, ';', 3), ',', 1) <> '2'
                    or u.SEL_NR <= nullif(split_part(split_part(v_ser.SER_MUSTER, ';', 3), ',', 2), '')::int)
               and (v_ser.SER_ENDE is null or u.SEL_BEGINN::date <= v_ser.SER_ENDE::date) loop
        select i.retvalue into v_ter from PRC_INSERT_SERIE_TERMIN(ben_kurz => ben_kurz, anm_zeit => anm_zeit,
            ser_id => ser_id, datum => d.SEL_BEGINN) i;
        if v_ter < 0 then
            v_guid := (select t.TER_GUID from ST_TERMIN t
                       join ST_SERIE s on s.SER_ID = t.TER_SER_ID and s.SER_GUID = v_ser.SER_GUID
                       where t.TER_SER_ID <> ser_id and t.TER_BEGINN::date = d.SEL_BEGINN::date
                         and coalesce(t.TER_DELETED, 0) <> 1 limit 1);
            if v_guid is not null then
                update ST_TERMIN t set TER_GUID = v_guid, TER_NOTRIGGER = 1 where t.TER_ID = -v_ter;
            end if;
        else
            delete from ST_ERROR e where e.Id = v_ter;
        end if;
    end loop;
end $$;
