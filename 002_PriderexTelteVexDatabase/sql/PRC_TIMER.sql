-- PRC_TIMER (PostgreSQL, for the SQL Server stand-in): the refresh poll of 013 GridBase and 020
-- CalendarForm. Returns one value: the number of rows of table @tablename (column prefix
-- @prefix) that another login (<PREFIX>_ANM_ID other than @anm_id) changed after @timestamp
-- (<PREFIX>_TIMESTAMP). The caller refreshes when it is above 0.
drop function if exists PRC_TIMER;
create function PRC_TIMER(
    anm_id int default null,
    tablename varchar default null,
    prefix varchar default null,
    "timestamp" timestamp default null) returns setof refcursor
language plpgsql as $$
declare
    c refcursor;
    p varchar := rtrim(prefix, '_');
begin
    open c for execute format('select count(*) as ANZAHL from %I where %I > $1 and coalesce(%I, 0) <> coalesce($2, 0)',
                              lower(tablename), lower(p || '_TIMESTAMP'), lower(p || '_ANM_ID'))
        using coalesce("timestamp", '1753-01-01'::timestamp), anm_id;
    return next c;
end $$;
