-- PRC_INIT_MITARBEITER_ZEIT (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog (after the
-- plan was saved) and EinstellungenDialog (for every employee) rebuild the employee's free slots in
-- ST_TERMIN_INIT from today up to @ende, by default the appointment horizon (ST_AUSWAHL
-- Global/TerminHorizont, 42 days).
drop function if exists PRC_INIT_MITARBEITER_ZEIT;
create function PRC_INIT_MITARBEITER_ZEIT(
    mit_id int default null,
    ende timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    return PRC_INIT_MITARBEITER_ZEITRAUM(mit_id => mit_id, beginn => null, ende => ende, horizont =>
        coalesce((select nullif(a.AUS_WERT, '')::int from ST_AUSWAHL a
                  where a.AUS_GRUPPE = 'Global' and a.AUS_NAME = 'TerminHorizont' limit 1), 42));
end $$;
