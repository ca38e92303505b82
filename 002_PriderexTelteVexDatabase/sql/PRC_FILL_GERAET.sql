-- PRC_FILL_GERAET (PostgreSQL, for the SQL Server stand-in): the devices for 020 GeraetGrid and the
-- device combo boxes. Deleted ones (status D) only with @deleted; with @ggr_id > 0 only the members of
-- that group.
drop function if exists PRC_FILL_GERAET;
create function PRC_FILL_GERAET(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    ggr_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select r.*, concat_ws(' - ', r.GER_KURZ, r.GER_NAME) as DisplayMember from ST_GERAET r
               where (coalesce(deleted, false) or coalesce(r.GER_STATUS, 'A') <> 'D')
                 and (coalesce(ggr_id, 0) <= 0 or exists (select 1 from ST_GERAET_GERAETEGRUPPE x where x.GGG_GER_ID = r.GER_ID and x.GGG_GGR_ID = ggr_id))
               order by r.GER_KURZ, r.GER_ID;
    return next c;
end $$;
