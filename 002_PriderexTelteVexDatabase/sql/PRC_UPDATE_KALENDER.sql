-- PRC_UPDATE_KALENDER (PostgreSQL, for the SQL Server stand-in): 020 KalenderDialog.Update stores the
-- calendar @id (@typ, @name, @text, folder @ordner).
drop function if exists PRC_UPDATE_KALENDER;
create function PRC_UPDATE_KALENDER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    typ int default null,
    name varchar default null,
    text text default null,
    ordner varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_KALENDER k set KAL_TYP = coalesce(typ, k.KAL_TYP), KAL_NAME = name, KAL_TEXT = text, KAL_ORDNER = ordner,
        KAL_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), KAL_TIMESTAMP = localtimestamp
    where k.KAL_ID = id;
    return 0;
end $$;
