-- PRC_CHECK_GRUPPE_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog asks
-- whether patient @pat_id takes part in appointments of group @gru_id from today on or is on their waiting lists (error 40).
drop function if exists PRC_CHECK_GRUPPE_TERMIN;
create function PRC_CHECK_GRUPPE_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    pat_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_TERMIN_GRUPPE g join ST_TERMIN t on t.TER_ID = g.TER_ID
               where t.TER_GRU_ID = gru_id and g.TER_PAT_ID = pat_id and coalesce(g.TER_DELETED, 0) <> 1
                 and coalesce(t.TER_DELETED, 0) <> 1 and t.TER_BEGINN >= current_date)
       or exists (select 1 from ST_TERMIN_WARTELISTE w join ST_TERMIN t on t.TER_ID = w.TER_ID where t.TER_GRU_ID = gru_id
                  and w.TER_PAT_ID = pat_id and coalesce(t.TER_DELETED, 0) <> 1 and t.TER_BEGINN >= current_date) then
        retvalue := HLP_ERROR(40, 'PRC_CHECK_GRUPPE_TERMIN');
    else
        retvalue := 0;
    end if;
end $$;
