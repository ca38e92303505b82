-- PRC_FILL_TERMIN_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog lists the
-- appointments of group @gru_id (deleted ones too with @deleted) with the number of participants
-- (ANZAHL) and waiting (WARTELISTE).
drop function if exists PRC_FILL_TERMIN_GRUPPE;
create function PRC_FILL_TERMIN_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    gru_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select t.*,
        (select count(*)::int from ST_TERMIN_GRUPPE g where g.TER_ID = t.TER_ID and coalesce(g.TER_DELETED, 0) <> 1) as ANZAHL,
        (select count(*)::int from ST_TERMIN_WARTELISTE w where w.TER_ID = t.TER_ID) as WARTELISTE
    from ST_TERMIN t
    where t.TER_GRU_ID = gru_id and (coalesce(deleted, false) or coalesce(t.TER_DELETED, 0) <> 1)
    order by t.TER_BEGINN, t.TER_ID;
    return next c;
end $$;
