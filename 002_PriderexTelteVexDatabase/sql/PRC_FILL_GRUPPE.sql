-- PRC_FILL_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GruppeGrid, GruppeTask,
-- FolderForm, TerminGrid, SerieGrid, GruppeTerminSearchDialog list the groups (only @gru_id when
-- given), without deleted ones (GRU_STATUS 'D') unless @deleted and without closed ones
-- (GRU_STATUS 'C') unless @closed, with the number of patients (GRU_ANZAHL).
drop function if exists PRC_FILL_GRUPPE;
create function PRC_FILL_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    closed boolean default null, gru_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select g.GRU_ID, g.GRU_NAME, g.GRU_TEXT,
           (select count(*)::int from ST_GRUPPE_PATIENT p where p.GRP_GRU_ID = g.GRU_ID) as GRU_ANZAHL,
           g.GRU_MINIMUM, g.GRU_MAXIMUM, g.GRU_TERMINE, g.GRU_WARTELISTE, g.GRU_PAT_ID, g.GRU_STATUS, g.GRU_NAME as DisplayMember
    from ST_GRUPPE g
    where (nullif(gru_id, 0) is null or g.GRU_ID = gru_id)
      and (coalesce(deleted, false) or coalesce(g.GRU_STATUS, '') <> 'D')
      and (coalesce(closed, false) or coalesce(g.GRU_STATUS, '') <> 'C')
    order by g.GRU_NAME, g.GRU_ID;
    return next c;
end $$;
