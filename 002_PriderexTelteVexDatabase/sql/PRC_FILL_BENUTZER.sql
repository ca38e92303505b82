-- PRC_FILL_BENUTZER (PostgreSQL, for the SQL Server stand-in): the users for 020 BenutzerGrid, with the
-- short name of their employee (MIT_KURZ) and calendar (KAL_NAME); deleted ones (status D) only with
-- @deleted. A user without the admin right sends his own @ben_kurz and gets only his own row.
drop function if exists PRC_FILL_BENUTZER;
create function PRC_FILL_BENUTZER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select b.*, m.MIT_KURZ, k.KAL_NAME from ST_BENUTZER b
               left join ST_MITARBEITER m on m.MIT_ID = b.BEN_MIT_ID
               left join ST_KALENDER k on k.KAL_ID = b.BEN_KAL_ID
               where (coalesce(deleted, false) or coalesce(b.BEN_STATUS, 'A') <> 'D')
                 and (coalesce(ben_kurz, '') = '' or upper(b.BEN_KURZ) = upper(ben_kurz))
               order by b.BEN_KURZ, b.BEN_ID;
    return next c;
end $$;
