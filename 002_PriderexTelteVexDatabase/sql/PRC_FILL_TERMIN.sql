-- PRC_FILL_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 TerminGrid lists appointments
-- filtered by patient, group, staff, room, device (each optional), time span (days from @beginn
-- to @ende) and status, without deleted ones unless @deleted; @limit caps the number of rows (0
-- or empty: all). TER_DATUM is the appointment's day (the list's Tag and Datum columns and its
-- export). A group appointment comes once per participant (ST_TERMIN_GRUPPE: patient, order,
-- status); the grid's key is TER_ID;TER_PAT_ID, so a row without patient has TER_PAT_ID 0.
drop function if exists PRC_FILL_TERMIN;
create function PRC_FILL_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    pat_id int default null, gru_id int default null, mit_id int default null, rau_id int default null,
    ger_id int default null, beginn timestamp default null, ende timestamp default null,
    status varchar default null, "limit" int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for
    select (jsonb_populate_record(t, case when g.TER_ID is null then jsonb_build_object('ter_pat_id', coalesce(t.TER_PAT_ID, 0))
            else jsonb_build_object('ter_pat_id', g.TER_PAT_ID, 'ter_pat_nachname', g.TER_PAT_NACHNAME,
                 'ter_pat_vorname', g.TER_PAT_VORNAME, 'ter_pat_name', concat_ws(', ', g.TER_PAT_NACHNAME, g.TER_PAT_VORNAME),
                 'ter_pat_geburtsdatum', g.TER_PAT_GEBURTSDATUM, 'ter_pat_geschlecht', g.TER_PAT_GESCHLECHT,
                 'ter_auf_id', g.TER_AUF_ID, 'ter_auf_nummer', a.AUF_NUMMER, 'ter_status', coalesce(g.TER_STATUS, t.TER_STATUS)) end)).*,
           date_trunc('day', t.TER_BEGINN) as TER_DATUM, to_char(t.TER_BEGINN, 'HH24:MI') as TER_BEGINNZEIT,
           to_char(t.TER_ENDE, 'HH24:MI') as TER_ENDEZEIT
    from ST_TERMIN t
    left join ST_TERMIN_GRUPPE g on g.TER_ID = t.TER_ID and coalesce(g.TER_DELETED, 0) <> 1
    left join ST_AUFTRAG a on a.AUF_ID = g.TER_AUF_ID
    where (coalesce(deleted, false) or coalesce(t.TER_DELETED, 0) <> 1)
      and (nullif(pat_id, 0) is null or coalesce(g.TER_PAT_ID, t.TER_PAT_ID) = pat_id)
      and (nullif(gru_id, 0) is null or t.TER_GRU_ID = gru_id)
      and (nullif(mit_id, 0) is null or t.TER_MIT_ID = mit_id)
      and (nullif(rau_id, 0) is null or t.TER_RAU_ID = rau_id)
      and (nullif(ger_id, 0) is null or t.TER_GER_ID = ger_id)
      and (beginn is null or t.TER_BEGINN >= beginn)
      and (ende is null or t.TER_BEGINN < date_trunc('day', ende) + interval '1 day')
      and (nullif(status, '') is null or coalesce(g.TER_STATUS, t.TER_STATUS) = status)
    order by t.TER_BEGINN, t.TER_ID, g.TER_PAT_NACHNAME, g.TER_PAT_VORNAME
    limit nullif("limit", 0);
    return next c;
end $$;
