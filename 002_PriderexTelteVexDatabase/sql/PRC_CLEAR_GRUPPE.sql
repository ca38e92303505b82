-- PRC_CLEAR_GRUPPE (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog.Clear removes the
-- patients and services of group @id before it writes them again.
drop function if exists PRC_CLEAR_GRUPPE;
create function PRC_CLEAR_GRUPPE(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_GRUPPE_PATIENT p where p.GRP_GRU_ID = id;
    delete from ST_GRUPPE_LEISTUNG l where l.GRL_GRU_ID = id;
    retvalue := 0;
end $$;
