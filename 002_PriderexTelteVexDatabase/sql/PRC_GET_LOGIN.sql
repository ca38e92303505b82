-- PRC_GET_LOGIN (PostgreSQL, for the SQL Server stand-in): 001 DbConnection.GetLogin, run when
-- LoginTime is set. Finds the login of @ben_kurz made at @anm_zeit and returns its ANM_ID in
-- @anm_id. A login that no longer exists (removed by a new login of a BEN_EINDEUTIG user or by
-- PRC_DELETE_ANMELDUNG) gives error 1, DbCommand.LoginError.
drop function if exists PRC_GET_LOGIN;
create function PRC_GET_LOGIN(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    inout anm_id int default null,
    out retvalue int)
language plpgsql as $$
begin
    anm_id := HLP_ANMELDUNG(ben_kurz, anm_zeit);
    if anm_id is null then
        retvalue := HLP_ERROR(1, 'PRC_GET_LOGIN');
    else
        retvalue := 0;
    end if;
end $$;
