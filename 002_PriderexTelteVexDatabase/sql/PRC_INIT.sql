-- PRC_INIT (PostgreSQL, for the SQL Server stand-in): 020 MainModule's calendar initialisation,
-- called once for each active staff member (@mit_id), room (@rau_id) or device (@ger_id). Rebuilds
-- that resource's rows in ST_TERMIN_INIT from today over @horizont days: one row per plan block of
-- the day (ST_PLAN, weekday 1 = Monday, status ARBEITSZEIT for staff and VERFUEGBAR for rooms and
-- devices), TER_FREI holding the minutes of the block not taken by the resource's appointments.
drop function if exists PRC_INIT;
create function PRC_INIT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null,
    horizont int default 42,
    intervall int default 14) returns int
language plpgsql as $$
declare
    v_tag date;
    v_beginn timestamp;
    v_ende timestamp;
    v_belegt int;
    p record;
begin
    delete from ST_TERMIN_INIT i
    where i.TER_KEY >= UDF_DATE_KEY(current_date)
      and (i.TER_MIT_ID = mit_id or i.TER_RAU_ID = rau_id or i.TER_GER_ID = ger_id);

    for d in 0 .. coalesce(horizont, 42) - 1 loop
        v_tag := current_date + d;
        for p in select * from ST_PLAN pl
                 where pl.PLA_WOCHENTAG = extract(isodow from v_tag)
                   and ((mit_id is not null and pl.PLA_MIT_ID = mit_id and pl.PLA_STATUS = 'ARBEITSZEIT')
                     or (rau_id is not null and pl.PLA_RAU_ID = rau_id and pl.PLA_STATUS = 'VERFUEGBAR')
                     or (ger_id is not null and pl.PLA_GER_ID = ger_id and pl.PLA_STATUS = 'VERFUEGBAR'))
        loop
            v_beginn := v_tag + p.PLA_BEGINN::time;
            v_ende := v_tag + p.PLA_ENDE::time;
            select coalesce(sum(extract(epoch from least(t.TER_ENDE, v_ende) - greatest(t.TER_BEGINN, v_beginn)) / 60), 0)::int
            into v_belegt
            from ST_TERMIN t
            where t.TER_DELETED = 0 and t.TER_BEGINN < v_ende and t.TER_ENDE > v_beginn
              and (t.TER_MIT_ID = mit_id or t.TER_RAU_ID = rau_id or t.TER_GER_ID = ger_id);
            insert into ST_TERMIN_INIT (TER_KEY, TER_BEGINN, TER_ENDE, TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_FREI)
            values (UDF_DATE_KEY(v_tag), v_beginn, v_ende, mit_id, rau_id, ger_id,
                    greatest((extract(epoch from v_ende - v_beginn) / 60)::int - v_belegt, 0));
        end loop;
    end loop;
    return 0;
end $$;
