-- PRC_FILL_BERUFSGRUPPE_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog lists the Berufsgruppen that are not
-- deleted, with CheckMember set where the employee @mit_id belongs to it (none when @mit_id is empty).
drop function if exists PRC_FILL_BERUFSGRUPPE_MITARBEITER;
create function PRC_FILL_BERUFSGRUPPE_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select g.*, exists (select 1 from ST_MITARBEITER_BERUFSGRUPPE x where x.MBE_BER_ID = g.BER_ID and x.MBE_MIT_ID = mit_id) as CheckMember
               from ST_BERUFSGRUPPE g
               where coalesce(g.BER_STATUS, 'A') <> 'D'
               order by g.BER_KURZ, g.BER_ID;
    return next c;
end $$;
