-- PRC_INSERT_TERMIN_HISTORIE (PostgreSQL, for the SQL Server stand-in): 002 DbTermin, 020
-- CalendarForm and TerminConfirmUpdateDialog write a history note (@bemerkung, with the category
-- @kat_id when given) for appointment @ter_id; a given category is also set on it.
drop function if exists PRC_INSERT_TERMIN_HISTORIE;
create function PRC_INSERT_TERMIN_HISTORIE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null,
    kat_id int default null, bemerkung varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_kat varchar := (select k.KAT_NAME from ST_KATEGORIE k where k.KAT_ID = kat_id);
begin
    insert into ST_TERMIN_HISTORIE (TER_ID, THI_TEXT, THI_BEN_KURZ, THI_ANM_ID, THI_ZEIT)
    values (ter_id, coalesce(v_kat || ': ', '') || coalesce(bemerkung, ''), ben_kurz,
            HLP_ANM_ID(ben_kurz, anm_zeit), localtimestamp);
    if nullif(kat_id, 0) is not null then
        update ST_TERMIN t set TER_KAT_ID = kat_id, TER_KAT_NAME = v_kat, TER_NOTRIGGER = 1 where t.TER_ID = ter_id;
    end if;
    retvalue := 0;
end $$;
