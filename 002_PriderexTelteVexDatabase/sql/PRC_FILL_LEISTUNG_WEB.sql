-- PRC_FILL_LEISTUNG_WEB (PostgreSQL, for the SQL Server stand-in): 020 TerminSearchDialog and
-- GruppeTerminSearchDialog list the active services offered online (LEI_INTERNET).
drop function if exists PRC_FILL_LEISTUNG_WEB;
create function PRC_FILL_LEISTUNG_WEB(
    ben_kurz varchar default null,
    anm_zeit timestamp default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select * from ST_LEISTUNG l
               where coalesce(l.LEI_STATUS, 'A') = 'A' and coalesce(l.LEI_INTERNET, false)
               order by l.LEI_KURZ, l.LEI_ID;
    return next c;
end $$;
