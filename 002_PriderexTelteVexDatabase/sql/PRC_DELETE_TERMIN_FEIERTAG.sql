-- PRC_DELETE_TERMIN_FEIERTAG (PostgreSQL, for the SQL Server stand-in): 020 FeiertageDialog
-- removes the holiday @id (an appointment of type 7).
drop function if exists PRC_DELETE_TERMIN_FEIERTAG;
create function PRC_DELETE_TERMIN_FEIERTAG(
    ben_kurz varchar default null, anm_zeit varchar default null, id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN t set TER_STATUS = 'GELOESCHT', TER_DELETED = 1, TER_TIMESTAMP = localtimestamp, TER_BEN_KURZ = ben_kurz
    where t.TER_ID = id and t.TER_TYP = 7;
    retvalue := 0;
end $$;
