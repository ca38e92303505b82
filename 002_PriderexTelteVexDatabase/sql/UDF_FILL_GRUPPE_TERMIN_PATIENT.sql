-- UDF_FILL_GRUPPE_TERMIN_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm reads
-- the appointments of group @gru_id after @datum that patient @pat_id is not in (TER_ID, TER_SMS).
drop function if exists UDF_FILL_GRUPPE_TERMIN_PATIENT;
create function UDF_FILL_GRUPPE_TERMIN_PATIENT(p_pat_id int, p_gru_id int, p_datum timestamp)
returns table (TER_ID int, TER_BEGINN timestamp, TER_SMS int)
language sql stable as $$
    select t.TER_ID, t.TER_BEGINN::timestamp, t.TER_SMS from ST_TERMIN t
    where t.TER_GRU_ID = p_gru_id and t.TER_BEGINN > p_datum and coalesce(t.TER_DELETED, 0) <> 1
      and not exists (select 1 from ST_TERMIN_GRUPPE g where g.TER_ID = t.TER_ID and g.TER_PAT_ID = p_pat_id)
    order by t.TER_BEGINN
$$;
