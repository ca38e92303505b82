-- PRC_CHECK_AUFTRAG_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog asks whether
-- prescription @auf_id fits service @lei_id of a group series: error 42 when the prescription
-- has no such service (ST_AUFTRAG_LEISTUNG), 47 when it is a home visit and @hausbesuch is not set.
drop function if exists PRC_CHECK_AUFTRAG_GRUPPE;
create function PRC_CHECK_AUFTRAG_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, auf_id int default null,
    lei_id int default null, hausbesuch boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    if not exists (select 1 from ST_AUFTRAG_LEISTUNG a where a.ALE_AUF_ID = auf_id and a.ALE_LEI_ID = lei_id) then
        retvalue := HLP_ERROR(42, 'PRC_CHECK_AUFTRAG_GRUPPE');
    elsif exists (select 1 from ST_AUFTRAG a where a.AUF_ID = auf_id and coalesce(a.AUF_HAUSBESUCH, false))
          and not coalesce(hausbesuch, false) then
        retvalue := HLP_ERROR(47, 'PRC_CHECK_AUFTRAG_GRUPPE');
    else
        retvalue := 0;
    end if;
end $$;
