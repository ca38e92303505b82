-- PRC_FILL_RAUM (PostgreSQL, for the SQL Server stand-in): the rooms for 020 RaumGrid and the
-- room combo boxes. Deleted ones (status D) only with @deleted; with @rgr_id > 0 only the members of
-- that group.
drop function if exists PRC_FILL_RAUM;
create function PRC_FILL_RAUM(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    rgr_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select r.*, concat_ws(' - ', r.RAU_KURZ, r.RAU_NAME) as DisplayMember from ST_RAUM r
               where (coalesce(deleted, false) or coalesce(r.RAU_STATUS, 'A') <> 'D')
                 and (coalesce(rgr_id, 0) <= 0 or exists (select 1 from ST_RAUM_RAUMGRUPPE x where x.RRG_RAU_ID = r.RAU_ID and x.RRG_RGR_ID = rgr_id))
               order by r.RAU_KURZ, r.RAU_ID;
    return next c;
end $$;
