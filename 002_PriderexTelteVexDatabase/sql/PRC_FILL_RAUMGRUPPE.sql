-- PRC_FILL_RAUMGRUPPE (PostgreSQL, for the SQL Server stand-in): the Raumgruppen for 020 FolderForm and
-- RaumgruppeGrid; deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_RAUMGRUPPE;
create function PRC_FILL_RAUMGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_RAUMGRUPPE g
               where coalesce(deleted, false) or coalesce(g.RGR_STATUS, 'A') <> 'D'
               order by g.RGR_KURZ, g.RGR_ID;
    return next c;
end $$;
