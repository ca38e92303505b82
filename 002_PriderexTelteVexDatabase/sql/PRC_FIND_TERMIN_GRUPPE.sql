-- PRC_FIND_TERMIN_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GruppeTerminSearchDialog
-- lists (table SUCHE) the appointments of group @gru_id from @datum within @horizont days that
-- still have room (TER_GRU_MAXIMUM) or, when full, room on the group's waiting list
-- (GRU_WARTELISTE), with the number of participants (ANZAHL) and the service
-- group @lgr_id as LGR_ID. @lei_id as the caller passes it.
drop function if exists PRC_FIND_TERMIN_GRUPPE;
create function PRC_FIND_TERMIN_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, datum timestamp default null,
    horizont int default null, gru_id int default null, lei_id varchar default null, lgr_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select t.*, x.anzahl as ANZAHL, lgr_id as LGR_ID
    from ST_TERMIN t
    cross join lateral (select count(*)::int as anzahl from ST_TERMIN_GRUPPE g
                        where g.TER_ID = t.TER_ID and coalesce(g.TER_DELETED, 0) <> 1) x
    where t.TER_GRU_ID = gru_id and coalesce(t.TER_DELETED, 0) <> 1
      and t.TER_BEGINN >= coalesce(datum, localtimestamp)
      and t.TER_BEGINN < date_trunc('day', coalesce(datum, localtimestamp)) + make_interval(days => greatest(coalesce(horizont, 7), 1))
      and (coalesce(t.TER_GRU_MAXIMUM, 0) <= 0 or x.anzahl < t.TER_GRU_MAXIMUM
           or (select count(*) from ST_TERMIN_WARTELISTE w where w.TER_ID = t.TER_ID)
              < (select gr.GRU_WARTELISTE from ST_GRUPPE gr where gr.GRU_ID = t.TER_GRU_ID))
    order by t.TER_BEGINN;
    return next c;
end $$;
