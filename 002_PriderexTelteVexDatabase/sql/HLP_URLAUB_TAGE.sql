-- Helper (PostgreSQL, for the SQL Server stand-in) for the leave procedures: rebuilds the free slots
-- (HLP_INIT_TAG) of the employee p_mit_id on the days from p_von to p_bis that were initialised.
drop function if exists HLP_URLAUB_TAGE;
create function HLP_URLAUB_TAGE(p_mit_id int, p_von timestamp, p_bis timestamp) returns int
language plpgsql as $$
declare
    d timestamp;
begin
    for d in select g from generate_series(date_trunc('day', p_von), date_trunc('day', p_bis), interval '1 day') g
             where exists (select 1 from ST_TERMIN_INIT i where i.TER_KEY = UDF_DATE_KEY(g) and i.TER_MIT_ID = p_mit_id)
    loop
        perform HLP_INIT_TAG(p_mit_id, null, null, d, true);
    end loop;
    return 0;
end $$;
