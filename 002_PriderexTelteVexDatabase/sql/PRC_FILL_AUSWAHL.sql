-- PRC_FILL_AUSWAHL (PostgreSQL, for the SQL Server stand-in): the choices of the list @gruppe
-- (ST_AUSWAHL: Titel, Geschlecht, AnredeKurz, Namenszusatz, AuftragTyp, Terminstatus, Serienstatus)
-- for the combo boxes of 020's dialogs and grids, in their order.
drop function if exists PRC_FILL_AUSWAHL;
create function PRC_FILL_AUSWAHL(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    gruppe varchar default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select a.*, a.AUS_NAME as DisplayMember from ST_AUSWAHL a where a.AUS_GRUPPE = gruppe order by a.AUS_FOLGE, a.AUS_ID;
    return next c;
end $$;
