-- PRC_UPDATE_TERMIN_FARBE (PostgreSQL, for the SQL Server stand-in): 002 DbSerie and 020
-- TerminSearchDialog, PatientTerminSearchDialog give all parts of the booking of appointment @id
-- (same TER_GUID) the colour of its series (SER_LEI_FARBE) or else of its service.
drop function if exists PRC_UPDATE_TERMIN_FARBE;
create function PRC_UPDATE_TERMIN_FARBE(id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ter ST_TERMIN%rowtype;
    v_farbe int;
begin
    select * into v_ter from ST_TERMIN t where t.TER_ID = id;
    v_farbe := coalesce((select s.SER_LEI_FARBE from ST_SERIE s where s.SER_ID = v_ter.TER_SER_ID),
                        (select l.LEI_FARBE from ST_LEISTUNG l where l.LEI_ID = v_ter.TER_LEI_ID));
    if v_farbe is not null then
        update ST_TERMIN t set TER_LEI_FARBE = v_farbe, TER_NOTRIGGER = 1
        where t.TER_ID = id or (v_ter.TER_GUID is not null and t.TER_GUID = v_ter.TER_GUID);
    end if;
    retvalue := 0;
end $$;
