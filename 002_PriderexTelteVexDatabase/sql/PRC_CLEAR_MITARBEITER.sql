-- PRC_CLEAR_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog.UpdateBerufsgruppeQualifikation removes the Berufsgruppen and Qualifikationen of the employee @id
-- before it inserts the ticked ones again.
drop function if exists PRC_CLEAR_MITARBEITER;
create function PRC_CLEAR_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_MITARBEITER_BERUFSGRUPPE x where x.MBE_MIT_ID = id;
    delete from ST_MITARBEITER_QUALIFIKATION x where x.MQU_MIT_ID = id;
    return 0;
end $$;
