-- PRC_FILL_KALENDERSPALTE (PostgreSQL, for the SQL Server stand-in): 020 KalenderDialog lists the
-- columns of the calendar @kal_id in their order (none for a new calendar).
drop function if exists PRC_FILL_KALENDERSPALTE;
create function PRC_FILL_KALENDERSPALTE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kal_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_KALENDERSPALTE s where s.KSP_KAL_ID = kal_id order by s.KSP_FOLGE, s.KSP_ID;
    return next c;
end $$;
