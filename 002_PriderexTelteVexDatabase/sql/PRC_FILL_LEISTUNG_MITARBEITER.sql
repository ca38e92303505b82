-- PRC_FILL_LEISTUNG_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 LeistungPrioDialog lists the
-- employees of the service @lei_id in priority order, with SORT,
-- the key that orders its list.
drop function if exists PRC_FILL_LEISTUNG_MITARBEITER;
create function PRC_FILL_LEISTUNG_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    lei_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    -- SORT as the dialog's UpdateSort writes it: 9999 less the rank, at least two digits, then the short name.
    open c for select x.*, case when x.LMI_PRIO > 9989 then '0' else '' end || (9999 - coalesce(x.LMI_PRIO, 0)) || coalesce(x.LMI_MIT_KURZ, '') as SORT
        from ST_LEISTUNG_MITARBEITER x where x.LMI_LEI_ID = lei_id order by x.LMI_PRIO, x.LMI_ID;
    return next c;
end $$;
