-- UDF_CHECK_GRUPPE_AUFTRAG_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm
-- asks whether group @gru_id has further appointments after @datum that the patient of
-- prescription @auf_id is not in yet (1) or not (0).
drop function if exists UDF_CHECK_GRUPPE_AUFTRAG_PATIENT;
create function UDF_CHECK_GRUPPE_AUFTRAG_PATIENT(p_gru_id int, p_auf_id int, p_datum timestamp) returns int
language sql stable as $$
    select case when exists (select 1 from ST_TERMIN t where t.TER_GRU_ID = p_gru_id and t.TER_BEGINN > p_datum
                and coalesce(t.TER_DELETED, 0) <> 1
                and not exists (select 1 from ST_TERMIN_GRUPPE g join ST_AUFTRAG a on a.AUF_ID = p_auf_id
                                where g.TER_ID = t.TER_ID and g.TER_PAT_ID = a.AUF_PAT_ID)) then 1 else 0 end
$$;
