-- PRC_FILL_MANDANT (PostgreSQL, for the SQL Server stand-in): the clients for 020 EinstellungenDialog and
-- the client combo boxes (PatientDialog, AuftragDialog, KategorieDialog, TarifDialog,
-- TarifLeistungDialog) and 014 XmlMandant. Deleted clients (status D) only with @deleted, inactive
-- ones (status I) only with @inactive.
drop function if exists PRC_FILL_MANDANT;
create function PRC_FILL_MANDANT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    inactive boolean default false) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select m.*, concat_ws(' - ', m.MAN_KURZ, m.MAN_NAME) as DisplayMember from ST_MANDANT m
               where (coalesce(m.MAN_STATUS, 'A') not in ('D', 'I'))
                  or (coalesce(deleted, false) and m.MAN_STATUS = 'D')
                  or (coalesce(inactive, false) and m.MAN_STATUS = 'I')
               order by m.MAN_ID;
    return next c;
end $$;
