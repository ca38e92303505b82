-- PRC_INSERT_BUTTONBAR (PostgreSQL, for the SQL Server stand-in): 020 ButtonBarForm saves one button of
-- the signed-in user: group @group (empty: the default group), position @folge, @key, @tag, icon
-- index @image and @text. Returns the row's id negated.
drop function if exists PRC_INSERT_BUTTONBAR;
create function PRC_INSERT_BUTTONBAR(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    "group" varchar default null,
    folge int default null,
    key varchar default null,
    tag varchar default null,
    image int default null,
    text varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_BUTTONBAR (BAR_BEN_ID, BAR_GROUP, BAR_FOLGE, BAR_KEY, BAR_TAG, BAR_TEXT, BAR_IMAGE)
    values ((select min(u.BEN_ID) from ST_BENUTZER u where upper(u.BEN_KURZ) = upper(ben_kurz)),
            nullif("group", ''), folge, key, tag, text, image)
    returning BAR_ID into v_id;
    return -v_id;
end $$;
