-- PRC_DELETE_ANMELDUNG (PostgreSQL, for the SQL Server stand-in): signs the login @id out
-- (020 close, 002 VB_Lizenz_200_1, the import and SMS programs' Logout).
drop function if exists PRC_DELETE_ANMELDUNG;
create function PRC_DELETE_ANMELDUNG(id int default null) returns int
language plpgsql as $$
begin
    delete from ST_ANMELDUNG a where a.ANM_ID = id;
    return 0;
end $$;
