-- PRC_CHECK_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog and 014 XmlAuftrag ask
-- before deleting whether the prescription @id still has appointments. A use is an error (ST_ERROR
-- row, return value > 0) whose ResultText names where.
drop function if exists PRC_CHECK_AUFTRAG;
create function PRC_CHECK_AUFTRAG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN t where t.TER_AUF_ID = id and coalesce(t.TER_DELETED, 0) = 0)
       or exists (select 1 from ST_TERMIN_GRUPPE g where g.TER_AUF_ID = id) then
        return HLP_ERROR(99, 'PRC_CHECK_AUFTRAG', 'Terminen');
    end if;
    return 0;
end $$;
