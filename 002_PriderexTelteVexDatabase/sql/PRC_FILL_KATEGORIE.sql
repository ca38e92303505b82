-- PRC_FILL_KATEGORIE (PostgreSQL, for the SQL Server stand-in): the categories for 020 KategorieGrid and
-- the category combo boxes (PatientDialog, TerminSearchDialog, CalendarForm,
-- TerminConfirmUpdateDialog) and 014 XmlKategorie: those of the client whose IK is @ik (all clients'
-- when @ik is empty), with MAN_ID, MAN_IK and MandantName (the grid groups by it); deleted ones
-- (status D) only with @deleted.
drop function if exists PRC_FILL_KATEGORIE;
create function PRC_FILL_KATEGORIE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    ik varchar default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select k.*, m.MAN_ID, m.MAN_IK, m.MAN_KURZ, m.MAN_NAME as MandantName from ST_KATEGORIE k left join ST_MANDANT m on m.MAN_ID = k.KAT_MAN_ID
               where (coalesce(deleted, false) or coalesce(k.KAT_STATUS, 'A') <> 'D')
                 and (coalesce(ik, '') = '' or k.KAT_MAN_ID is null or m.MAN_IK = ik)
               order by k.KAT_NAME, k.KAT_ID;
    return next c;
end $$;
