-- PRC_FILL_BERUFSGRUPPE (PostgreSQL, for the SQL Server stand-in): the Berufsgruppen for 020 FolderForm and
-- BerufsgruppeGrid and QualifikationDialog; deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_BERUFSGRUPPE;
create function PRC_FILL_BERUFSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select g.*, g.BER_NAME as DisplayMember from ST_BERUFSGRUPPE g
               where coalesce(deleted, false) or coalesce(g.BER_STATUS, 'A') <> 'D'
               order by g.BER_KURZ, g.BER_ID;
    return next c;
end $$;
