-- PRC_INSERT_TERMIN_FEIERTAG (PostgreSQL, for the SQL Server stand-in): 020 FeiertageDialog enters
-- a holiday on @datum with name @text: an all-day appointment of type 7. The new TER_ID comes
-- back as the negative return value.
drop function if exists PRC_INSERT_TERMIN_FEIERTAG;
create function PRC_INSERT_TERMIN_FEIERTAG(
    ben_kurz varchar default null, anm_zeit varchar default null, datum timestamp default null,
    text varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_TERMIN (TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_ENDE, TER_DAUER, TER_TEXT, TER_DELETED,
        TER_ANM_ID, TER_BEN_KURZ, TER_TIMESTAMP)
    values (newid(), 7, 'TERMINIERT', date_trunc('day', datum), date_trunc('day', datum) + interval '1 day', 1440,
        text, 0, HLP_ANM_ID(ben_kurz, anm_zeit), ben_kurz, localtimestamp)
    returning TER_ID into v_id;
    retvalue := -v_id;
end $$;
