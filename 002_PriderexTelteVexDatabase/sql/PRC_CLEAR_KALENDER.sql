-- PRC_CLEAR_KALENDER (PostgreSQL, for the SQL Server stand-in): 020 KalenderDialog.SaveSpalten removes the columns of the calendar @id
-- before it inserts the ticked ones again.
drop function if exists PRC_CLEAR_KALENDER;
create function PRC_CLEAR_KALENDER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_KALENDERSPALTE x where x.KSP_KAL_ID = id;
    return 0;
end $$;
