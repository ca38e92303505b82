-- PRC_UPDATE_REPORT (PostgreSQL, for the SQL Server stand-in): 020 ReportDesigner saves the layout @id
-- (@name, layout text @text, @datum, @kommentar, @bereich).
drop function if exists PRC_UPDATE_REPORT;
create function PRC_UPDATE_REPORT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    name varchar default null,
    text text default null,
    datum timestamp default null,
    kommentar varchar default null,
    bereich varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_REPORT r set REP_NAME = name, REP_TEXT = text, REP_DATUM = coalesce(datum, localtimestamp), REP_KOMMENTAR = kommentar,
        REP_BEREICH = bereich, REP_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), REP_TIMESTAMP = localtimestamp
    where r.REP_ID = id;
    return 0;
end $$;
