-- PRC_FILL_LEISTUNG (PostgreSQL, for the SQL Server stand-in): the services for 020 LeistungGrid and the
-- service combo box of KalenderspalteDialog; deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_LEISTUNG;
create function PRC_FILL_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select l.*, concat_ws(' - ', l.LEI_KURZ, l.LEI_NAME) as DisplayMember from ST_LEISTUNG l
               where coalesce(deleted, false) or coalesce(l.LEI_STATUS, 'A') <> 'D'
               order by l.LEI_KURZ, l.LEI_ID;
    return next c;
end $$;
