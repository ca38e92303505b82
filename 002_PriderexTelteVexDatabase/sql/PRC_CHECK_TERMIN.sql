-- PRC_CHECK_TERMIN (PostgreSQL, for the SQL Server stand-in): 002 DbTermin.CheckZeitenAfterInsert
-- reads VALID and, per resource, MIT/RAU/GER_VALID and _KURZ for @beginn..@ende. A resource is
-- not valid (0) when a plan entry of it (ST_PLAN) for that time says absent or not available
-- (ABWESEND, NICHTVERFUEGBAR, GESCHLOSSEN); then VALID is 10 (the caller asks), else 1.
drop function if exists PRC_CHECK_TERMIN;
create function PRC_CHECK_TERMIN(
    id int default null, beginn timestamp default null, ende timestamp default null,
    mit_id int default null, rau_id int default null, ger_id int default null, multi boolean default null)
returns table (VALID int, MIT_VALID int, MIT_KURZ varchar, RAU_VALID int, RAU_KURZ varchar,
               GER_VALID int, GER_KURZ varchar)
language plpgsql stable as $$
#variable_conflict use_variable
declare
    v_mit int := 1;
    v_rau int := 1;
    v_ger int := 1;
begin
    if exists (select 1 from ST_PLAN p where p.PLA_MIT_ID = mit_id and p.PLA_BEGINN < ende and p.PLA_ENDE > beginn
               and p.PLA_STATUS in ('ABWESEND', 'GESCHLOSSEN')) then v_mit := 0; end if;
    if exists (select 1 from ST_PLAN p where p.PLA_RAU_ID = rau_id and p.PLA_BEGINN < ende and p.PLA_ENDE > beginn
               and p.PLA_STATUS in ('NICHTVERFUEGBAR', 'GESCHLOSSEN')) then v_rau := 0; end if;
    if exists (select 1 from ST_PLAN p where p.PLA_GER_ID = ger_id and p.PLA_BEGINN < ende and p.PLA_ENDE > beginn
               and p.PLA_STATUS in ('NICHTVERFUEGBAR', 'GESCHLOSSEN')) then v_ger := 0; end if;
    return query select case when v_mit * v_rau * v_ger = 0 then 10 else 1 end,
        v_mit, (select m.MIT_KURZ from ST_MITARBEITER m where m.MIT_ID = mit_id),
        v_rau, (select r.RAU_KURZ from ST_RAUM r where r.RAU_ID = rau_id),
        v_ger, (select g.GER_KURZ from ST_GERAET g where g.GER_ID = ger_id);
end $$;
