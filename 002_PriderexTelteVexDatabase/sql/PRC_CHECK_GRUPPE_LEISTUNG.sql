-- PRC_CHECK_GRUPPE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog asks
-- before service @lei_id is removed from group @gru_id: appointments of the group with that
-- service from today on block it.
drop function if exists PRC_CHECK_GRUPPE_LEISTUNG;
create function PRC_CHECK_GRUPPE_LEISTUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    lei_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_GRU_ID = gru_id and t.TER_LEI_ID = lei_id
               and coalesce(t.TER_DELETED, 0) <> 1 and t.TER_BEGINN >= current_date) then
        retvalue := HLP_ERROR(52, 'PRC_CHECK_GRUPPE_LEISTUNG', 'Es sind bereits Termine für diese Leistung geplant.');
    else
        retvalue := 0;
    end if;
end $$;
