-- Helper for DbCommand's return-value protocol (PostgreSQL, for the SQL Server stand-in):
-- writes the message row ST_ERROR that DbCommand reads (and deletes) when a procedure returns a
-- positive value, and returns that row's Id. The text comes from ST_FEHLER unless one is given.
drop function if exists HLP_ERROR;
create function HLP_ERROR(p_error int, p_name varchar, p_text varchar default null) returns int
language plpgsql as $$
declare
    v_id int;
begin
    insert into ST_ERROR (ResultError, ResultId, ResultName, ResultType, ResultText)
    values (p_error, -1, p_name, 'Error',
            coalesce(p_text, (select f.FEH_TEXT from ST_FEHLER f where f.FEH_ID = p_error), ''))
    returning ST_ERROR.Id into v_id;
    return v_id;
end $$;
