-- PRC_UPDATE_REPORT_ACTIVE (PostgreSQL, for the SQL Server stand-in): 020 EinstellungenDialog makes the
-- layout @id the one used under its name (status A); the other active versions of that name become
-- inactive (I).
drop function if exists PRC_UPDATE_REPORT_ACTIVE;
create function PRC_UPDATE_REPORT_ACTIVE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_REPORT r set REP_STATUS = 'I'
    where r.REP_ID <> id and r.REP_STATUS = 'A' and r.REP_NAME = (select x.REP_NAME from ST_REPORT x where x.REP_ID = id);
    update ST_REPORT r set REP_STATUS = 'A', REP_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), REP_TIMESTAMP = localtimestamp
    where r.REP_ID = id;
    return 0;
end $$;
