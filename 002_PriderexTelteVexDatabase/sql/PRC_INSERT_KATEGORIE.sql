-- PRC_INSERT_KATEGORIE (PostgreSQL, for the SQL Server stand-in): 020 KategorieDialog, 014 XmlKategorie
-- and 002 DbImport insert an active category (@name, @text, @icon) of the client whose IK is @ik and
-- return its id negated. A name already used by the client is error 61.
drop function if exists PRC_INSERT_KATEGORIE;
create function PRC_INSERT_KATEGORIE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    name varchar default null,
    text varchar default null,
    icon text default null,
    ik varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
    v_man_id int := HLP_MANDANT_IK(ik);
begin
    if exists (select 1 from ST_KATEGORIE k where upper(k.KAT_NAME) = upper(name) and coalesce(k.KAT_STATUS, 'A') <> 'D'
               and k.KAT_MAN_ID is not distinct from v_man_id) then
        return HLP_ERROR(61, 'PRC_INSERT_KATEGORIE');
    end if;
    insert into ST_KATEGORIE (KAT_MAN_ID, KAT_NAME, KAT_ICON, KAT_TEXT, KAT_STATUS, KAT_ANM_ID, KAT_TIMESTAMP)
    values (v_man_id, name, icon, text, 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning KAT_ID into v_id;
    return -v_id;
end $$;
