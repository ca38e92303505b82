-- PRC_FILL_POSITION (PostgreSQL, for the SQL Server stand-in): the billing positions for 020 PositionGrid
-- and 014 XmlPosition; deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_POSITION;
create function PRC_FILL_POSITION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_POSITION p
               where coalesce(deleted, false) or coalesce(p.POS_STATUS, 'A') <> 'D'
               order by p.POS_NUMMER, p.POS_ID;
    return next c;
end $$;
