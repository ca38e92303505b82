-- PRC_UPDATE_KATEGORIE (PostgreSQL, for the SQL Server stand-in): 020 KategorieDialog and 014
-- XmlKategorie write the category @id (the icon only with @updateicon); the name is carried into its
-- patients and appointments. A name used by another category of the client is error 61.
drop function if exists PRC_UPDATE_KATEGORIE;
create function PRC_UPDATE_KATEGORIE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    name varchar default null,
    text varchar default null,
    updateicon boolean default false,
    icon text default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_KATEGORIE k join ST_KATEGORIE o on o.KAT_ID = id
               where k.KAT_ID <> id and upper(k.KAT_NAME) = upper(name) and coalesce(k.KAT_STATUS, 'A') <> 'D'
                 and k.KAT_MAN_ID is not distinct from o.KAT_MAN_ID) then
        return HLP_ERROR(61, 'PRC_UPDATE_KATEGORIE');
    end if;
    update ST_KATEGORIE k set KAT_NAME = name, KAT_TEXT = text,
        KAT_ICON = case when coalesce(updateicon, false) then icon else k.KAT_ICON end,
        KAT_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), KAT_TIMESTAMP = localtimestamp
    where k.KAT_ID = id;
    update ST_PATIENT p set PAT_KAT_NAME = name where p.PAT_KAT_ID = id;
    update ST_TERMIN t set TER_KAT_NAME = name where t.TER_KAT_ID = id;
    return 0;
end $$;
