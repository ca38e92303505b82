-- PRC_DELETE_TERMIN_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog,
-- AuftragDialog, TerminGrid take patient @pat_id out of the group appointment @ter_id.
drop function if exists PRC_DELETE_TERMIN_GRUPPE;
create function PRC_DELETE_TERMIN_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null,
    pat_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_TERMIN_GRUPPE g where g.TER_ID = ter_id and g.TER_PAT_ID = pat_id;
    retvalue := 0;
end $$;
