-- PRC_FILL_TARIF (PostgreSQL, for the SQL Server stand-in): the tariffs for 020 TarifGrid and the tariff
-- combo boxes (PatientDialog, AuftragDialog, TarifLeistungDialog) and 014 XmlTarif: those of the
-- client whose IK is @ik (all clients' when @ik is empty), with MAN_ID and MAN_IK; deleted ones
-- (status D) only with @deleted.
drop function if exists PRC_FILL_TARIF;
create function PRC_FILL_TARIF(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    ik varchar default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select t.*, m.MAN_ID, m.MAN_IK, m.MAN_KURZ, concat_ws(' - ', t.TAR_KURZ, t.TAR_NAME) as DisplayMember from ST_TARIF t left join ST_MANDANT m on m.MAN_ID = t.TAR_MAN_ID
               where (coalesce(deleted, false) or coalesce(t.TAR_STATUS, 'A') <> 'D')
                 and (coalesce(ik, '') = '' or t.TAR_MAN_ID is null or m.MAN_IK = ik)
               order by t.TAR_KURZ, t.TAR_ID;
    return next c;
end $$;
