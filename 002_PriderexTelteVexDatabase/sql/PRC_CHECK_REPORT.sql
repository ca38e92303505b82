-- PRC_CHECK_REPORT (PostgreSQL, for the SQL Server stand-in): 020 EinstellungenDialog asks before
-- deleting whether the layout @id is the one the settings Global/Terminzettel or Global/Terminliste
-- name (ST_AUSWAHL); that is an error (ST_ERROR row, return value > 0) whose ResultText names the
-- setting.
drop function if exists PRC_CHECK_REPORT;
create function PRC_CHECK_REPORT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_setting varchar;
begin
    select a.AUS_NAME into v_setting from ST_AUSWAHL a join ST_REPORT r on r.REP_ID = id
    where a.AUS_GRUPPE = 'Global' and a.AUS_NAME in ('Terminzettel', 'Terminliste')
      and coalesce(nullif(a.AUS_TEXT, ''), a.AUS_WERT) = r.REP_NAME
    order by a.AUS_ID limit 1;
    if v_setting is not null then
        return HLP_ERROR(99, 'PRC_CHECK_REPORT', 'den Einstellungen (' || v_setting || ')');
    end if;
    return 0;
end $$;
