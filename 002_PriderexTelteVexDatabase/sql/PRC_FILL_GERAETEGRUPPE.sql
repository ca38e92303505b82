-- PRC_FILL_GERAETEGRUPPE (PostgreSQL, for the SQL Server stand-in): the Gerätegruppen for 020 FolderForm and
-- GeraetegruppeGrid; deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_GERAETEGRUPPE;
create function PRC_FILL_GERAETEGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_GERAETEGRUPPE g
               where coalesce(deleted, false) or coalesce(g.GGR_STATUS, 'A') <> 'D'
               order by g.GGR_KURZ, g.GGR_ID;
    return next c;
end $$;
