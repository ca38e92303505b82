-- PRC_DELETE_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog.Delete,
-- after PRC_CHECK_MITARBEITER. Marks the employee @id deleted (status D, shown again only with
-- "show deleted") and takes it out of the services' employee lists.
drop function if exists PRC_DELETE_MITARBEITER;
create function PRC_DELETE_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_MITARBEITER m set MIT_STATUS = 'D', MIT_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), MIT_TIMESTAMP = localtimestamp
    where m.MIT_ID = id;
    delete from ST_LEISTUNG_MITARBEITER x where x.LMI_MIT_ID = id;
    return 0;
end $$;
