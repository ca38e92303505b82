-- Helper (PostgreSQL, for the SQL Server stand-in) for PRC_INIT_*: rebuilds the free slots of one
-- resource (p_mit_id, p_rau_id or p_ger_id) on one day in ST_TERMIN_INIT (TER_KEY = UDF_DATE_KEY).
-- The working time is the day plan (ST_PLAN type 2) of that day if there is one, else the weekly
-- plan (type 1) valid on that day; it counts where the status is ARBEITSZEIT (201), VERFUEGBAR
-- (301 room, 401 device). Each slot of the resource's takt that no appointment covers gets a row;
-- TER_FREI is the number of minutes free from its start up to the next appointment or the end of
-- the working time, TER_ENDE that end. With p_delete false, a day already initialised is kept.
drop function if exists HLP_INIT_TAG;
create function HLP_INIT_TAG(p_mit_id int, p_rau_id int, p_ger_id int, p_datum timestamp, p_delete boolean default true) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_tag timestamp := date_trunc('day', p_datum);
    v_key int := UDF_DATE_KEY(p_datum);
    v_takt int;
    v_ts timestamp;
begin
    if p_datum is null or coalesce(p_mit_id, p_rau_id, p_ger_id) is null then
        return 0;
    end if;
    if not coalesce(p_delete, true) and exists (select 1 from ST_TERMIN_INIT i where i.TER_KEY = v_key
            and i.TER_MIT_ID is not distinct from p_mit_id and i.TER_RAU_ID is not distinct from p_rau_id and i.TER_GER_ID is not distinct from p_ger_id) then
        return 0;
    end if;
    delete from ST_TERMIN_INIT i where i.TER_KEY = v_key
        and i.TER_MIT_ID is not distinct from p_mit_id and i.TER_RAU_ID is not distinct from p_rau_id and i.TER_GER_ID is not distinct from p_ger_id;

    v_takt := coalesce(nullif((select m.MIT_TAKT from ST_MITARBEITER m where m.MIT_ID = p_mit_id), 0),
                       nullif((select r.RAU_TAKT from ST_RAUM r where r.RAU_ID = p_rau_id), 0),
                       nullif((select g.GER_TAKT from ST_GERAET g where g.GER_ID = p_ger_id), 0), 15);
    select max(p.PLA_TIMESTAMP) into v_ts from ST_PLAN p
    where p.PLA_TYP = 1 and p.PLA_TIMESTAMP < v_tag + interval '1 day'
      and p.PLA_MIT_ID is not distinct from p_mit_id and p.PLA_RAU_ID is not distinct from p_rau_id and p.PLA_GER_ID is not distinct from p_ger_id;

    insert into ST_TERMIN_INIT (TER_KEY, TER_BEGINN, TER_ENDE, TER_MIT_ID, TER_RAU_ID, TER_GER_ID, TER_FREI)
    with plan as (
        select p.PLA_BEGINN as beginn, p.PLA_ENDE as ende, p.PLA_WERT as wert from ST_PLAN p
        where p.PLA_TYP = 2 and date_trunc('day', p.PLA_BEGINN) = v_tag
          and p.PLA_MIT_ID is not distinct from p_mit_id and p.PLA_RAU_ID is not distinct from p_rau_id and p.PLA_GER_ID is not distinct from p_ger_id
        union all
        select v_tag + (p.PLA_BEGINN - date_trunc('day', p.PLA_BEGINN)), v_tag + (p.PLA_ENDE - date_trunc('day', p.PLA_BEGINN)), p.PLA_WERT from ST_PLAN p
        where p.PLA_TYP = 1 and p.PLA_TIMESTAMP = v_ts and p.PLA_WOCHENTAG = extract(isodow from v_tag)
          and p.PLA_MIT_ID is not distinct from p_mit_id and p.PLA_RAU_ID is not distinct from p_rau_id and p.PLA_GER_ID is not distinct from p_ger_id
          and not exists (select 1 from ST_PLAN d where d.PLA_TYP = 2 and date_trunc('day', d.PLA_BEGINN) = v_tag
              and d.PLA_MIT_ID is not distinct from p_mit_id and d.PLA_RAU_ID is not distinct from p_rau_id and d.PLA_GER_ID is not distinct from p_ger_id)),
    frei as (select * from plan where wert in (201, 301, 401) and ende > beginn),
    termin as (
        select t.TER_BEGINN as beginn, t.TER_ENDE as ende from ST_TERMIN t
        where t.TER_BEGINN < v_tag + interval '1 day' and t.TER_ENDE > v_tag
          and coalesce(t.TER_DELETED, 0) = 0 and coalesce(t.TER_STATUS, '') <> 'GELOESCHT'
          and ((p_mit_id is not null and t.TER_MIT_ID = p_mit_id) or (p_rau_id is not null and t.TER_RAU_ID = p_rau_id)
               or (p_ger_id is not null and t.TER_GER_ID = p_ger_id))),
    slot as (
        select s.beginn, least(f.ende, coalesce((select min(t.beginn) from termin t where t.beginn >= s.beginn), f.ende)) as ende
        from frei f cross join lateral generate_series(f.beginn, f.ende - make_interval(mins => v_takt), make_interval(mins => v_takt)) s(beginn)
        where not exists (select 1 from termin t where t.beginn <= s.beginn and t.ende > s.beginn))
    select v_key, s.beginn, s.ende, p_mit_id, p_rau_id, p_ger_id, (extract(epoch from s.ende - s.beginn) / 60)::int
    from slot s where s.ende > s.beginn;
    return 0;
end $$;
