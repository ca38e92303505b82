-- PRC_FILL_BUTTONBAR (PostgreSQL, for the SQL Server stand-in): 020 ButtonBarForm loads the quick-access
-- buttons of the signed-in user (BAR_GROUP, BAR_KEY, BAR_TAG, BAR_TEXT, BAR_IMAGE) in their order.
drop function if exists PRC_FILL_BUTTONBAR;
create function PRC_FILL_BUTTONBAR(
    ben_kurz varchar default null,
    anm_zeit timestamp default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select b.* from ST_BUTTONBAR b
               where b.BAR_BEN_ID = (select min(u.BEN_ID) from ST_BENUTZER u where upper(u.BEN_KURZ) = upper(ben_kurz))
               order by b.BAR_ID;
    return next c;
end $$;
