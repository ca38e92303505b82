-- PRC_FILL_LEISTUNGSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 LeistungsgruppeGrid lists the
-- service groups; deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_LEISTUNGSGRUPPE;
create function PRC_FILL_LEISTUNGSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_LEISTUNGSGRUPPE g
               where coalesce(deleted, false) or coalesce(g.LGR_STATUS, 'A') <> 'D'
               order by g.LGR_KURZ, g.LGR_ID;
    return next c;
end $$;
