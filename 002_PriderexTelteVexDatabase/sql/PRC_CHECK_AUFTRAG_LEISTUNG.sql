-- PRC_CHECK_AUFTRAG_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog asks before
-- removing a service from the prescription @auf_id whether appointments of the service (or service
-- group) @lei_id are planned for it; that is an error (ST_ERROR row, return value > 0).
drop function if exists PRC_CHECK_AUFTRAG_LEISTUNG;
create function PRC_CHECK_AUFTRAG_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    auf_id int default null,
    lei_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_AUF_ID = auf_id and coalesce(t.TER_DELETED, 0) = 0
               and (t.TER_LEI_ID = lei_id or t.TER_LGR_ID = lei_id))
       or exists (select 1 from ST_TERMIN_GRUPPE g where g.TER_AUF_ID = auf_id and g.TER_LEI_ID = lei_id) then
        return HLP_ERROR(99, 'PRC_CHECK_AUFTRAG_LEISTUNG', 'Terminen');
    end if;
    return 0;
end $$;
