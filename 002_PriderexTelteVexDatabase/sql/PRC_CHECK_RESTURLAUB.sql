-- PRC_CHECK_RESTURLAUB (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub recounts the remaining
-- leave of the employee @mit_id: for each year (ST_MITARBEITER_URLAUB) MUR_REST is MUR_ANZAHL minus the
-- working days (UDF_GET_RESSOURCE_ZEIT_URLAUB) of the leave booked against that year (URT_BJAHR of
-- UDF_GET_URLAUBSTERMINE).
drop function if exists PRC_CHECK_RESTURLAUB;
create function PRC_CHECK_RESTURLAUB(
    mit_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_MITARBEITER_URLAUB m set MUR_REST = coalesce(m.MUR_ANZAHL, 0)
        - coalesce((select sum(u.URT_TAGE) from UDF_GET_URLAUBSTERMINE(mit_id, m.MUR_JAHR, false, true) u), 0)
    where m.MUR_MIT_ID = mit_id;
    return 0;
end $$;
