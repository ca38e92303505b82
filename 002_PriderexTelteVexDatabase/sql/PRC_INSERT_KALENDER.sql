-- PRC_INSERT_KALENDER (PostgreSQL, for the SQL Server stand-in): 020 KalenderDialog.Insert. Inserts an
-- active calendar (@typ, @name, @text, folder @ordner) and returns its id negated; its columns follow
-- through PRC_INSERT_KALENDERSPALTE.
drop function if exists PRC_INSERT_KALENDER;
create function PRC_INSERT_KALENDER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    typ int default null,
    name varchar default null,
    text text default null,
    ordner varchar default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_KALENDER (KAL_STATUS, KAL_TYP, KAL_NAME, KAL_ORDNER, KAL_SYSTEM, KAL_TEXT, KAL_ANM_ID, KAL_TIMESTAMP)
    values ('A', coalesce(typ, 0), name, ordner, false, text, HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning KAL_ID into v_id;
    return -v_id;
end $$;
