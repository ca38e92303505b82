-- PRC_CHECK_MITARBEITER_ZEIT (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub (HasResult, so the
-- return value is not an error) reads the minutes the employee @mit_id works on @datum as the return
-- value (UDF_GET_RESSOURCE_ZEIT_URLAUB; 0 for a day off).
drop function if exists PRC_CHECK_MITARBEITER_ZEIT;
create function PRC_CHECK_MITARBEITER_ZEIT(
    mit_id int default null,
    datum timestamp default null) returns int
language sql stable as $$
    select UDF_GET_RESSOURCE_ZEIT_URLAUB(datum, mit_id);
$$;
