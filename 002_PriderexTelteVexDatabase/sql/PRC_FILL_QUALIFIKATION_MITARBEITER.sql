-- PRC_FILL_QUALIFIKATION_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog lists the Qualifikationen that are not
-- deleted, with CheckMember set where the employee @mit_id belongs to it (none when @mit_id is empty).
drop function if exists PRC_FILL_QUALIFIKATION_MITARBEITER;
create function PRC_FILL_QUALIFIKATION_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select g.*, exists (select 1 from ST_MITARBEITER_QUALIFIKATION x where x.MQU_QUA_ID = g.QUA_ID and x.MQU_MIT_ID = mit_id) as CheckMember
               from ST_QUALIFIKATION g
               where coalesce(g.QUA_STATUS, 'A') <> 'D'
               order by g.QUA_KURZ, g.QUA_ID;
    return next c;
end $$;
