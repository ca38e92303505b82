-- PRC_GET_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm (info of a cell)
-- and PatientTask read the appointment @id with all its columns, and what 013 CalendarCell shows
-- of it: its series' times and resources (SER_), the patient's phone and mail, the order, and
-- the names of service, staff, room and device.
drop function if exists PRC_GET_TERMIN;
create function PRC_GET_TERMIN(anm_id int default null, id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select t.*, s.SER_BEGINN, s.SER_ENDE, s.SER_DAUER, s.SER_MIT_ID, s.SER_RAU_ID, s.SER_GER_ID, s.SER_TEXT,
           p.PAT_TELEFON, p.PAT_MOBIL, p.PAT_FIRMA, p.PAT_EMAIL,
           a.AUF_NUMMER, a.AUF_DATUM, a.AUF_ZUZ_BETRAG, a.AUF_BLANKO, a.AUF_BLANKO_GELB, a.AUF_BLANKO_ROT,
           l.LEI_NAME, m.MIT_NAME, r.RAU_NAME, g.GER_NAME
    from ST_TERMIN t
    left join ST_SERIE s on s.SER_ID = t.TER_SER_ID
    left join ST_PATIENT p on p.PAT_ID = t.TER_PAT_ID
    left join ST_AUFTRAG a on a.AUF_ID = t.TER_AUF_ID
    left join ST_LEISTUNG l on l.LEI_ID = t.TER_LEI_ID
    left join ST_MITARBEITER m on m.MIT_ID = t.TER_MIT_ID
    left join ST_RAUM r on r.RAU_ID = t.TER_RAU_ID
    left join ST_GERAET g on g.GER_ID = t.TER_GER_ID
    where t.TER_ID = id;
    return next c;
end $$;
