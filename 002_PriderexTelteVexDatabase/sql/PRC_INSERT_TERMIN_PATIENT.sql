-- PRC_INSERT_TERMIN_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog enters
-- patient @pat_id (client @man_id) into at most @anzahl appointments of group @gru_id from
-- @beginn to @ende, the earliest first.
drop function if exists PRC_INSERT_TERMIN_PATIENT;
create function PRC_INSERT_TERMIN_PATIENT(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    pat_id int default null, beginn timestamp default null, ende timestamp default null,
    anzahl int default null, man_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    r record;
begin
    for r in select t.TER_ID from ST_TERMIN t
             where t.TER_GRU_ID = gru_id and coalesce(t.TER_DELETED, 0) <> 1
               and t.TER_BEGINN >= greatest(coalesce(beginn, current_date), current_date)
               and (ende is null or t.TER_BEGINN::date <= ende::date)
               and not exists (select 1 from ST_TERMIN_GRUPPE g where g.TER_ID = t.TER_ID and g.TER_PAT_ID = pat_id)
             order by t.TER_BEGINN limit nullif(anzahl, 0) loop
        perform PRC_INSERT_TERMIN_GRUPPE(ben_kurz => ben_kurz, anm_zeit => anm_zeit, ter_id => r.TER_ID,
            gru_id => gru_id, pat_id => pat_id, man_id => man_id);
    end loop;
    delete from ST_ERROR e where e.ResultName = 'PRC_INSERT_TERMIN_GRUPPE';
    retvalue := 0;
end $$;
