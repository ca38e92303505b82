-- PRC_FILL_GRUPPE_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog (patients
-- of group @gru_id) and PatientDialog (groups of patient @pat_id) list ST_GRUPPE_PATIENT rows
-- with the group name, the patient's number (PAT_NUMMER) and the IK of the client (MAN_IK), the
-- number the grid shows (IndexMember: with several active clients the client and the patient's
-- number there, "3-1047", else PAT_NUMMER) and the column Termine that GruppeDialog counts. The
-- dialogs add rows of their own, so the rows have no key of the table (GRP_ID).
drop function if exists PRC_FILL_GRUPPE_PATIENT;
create function PRC_FILL_GRUPPE_PATIENT(
    ben_kurz varchar default null, anm_zeit varchar default null, pat_id int default null,
    gru_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select gp.GRP_GRU_ID, gp.GRP_MAN_ID, gp.GRP_PAT_ID, gp.GRP_PAT_NACHNAME, gp.GRP_PAT_VORNAME,
                      gp.GRP_PAT_GEBURTSDATUM, gp.GRP_PAT_GESCHLECHT, gp.GRP_ANZAHL, gp.GRP_BEGINN, gp.GRP_ENDE,
                      g.GRU_NAME, p.PAT_NUMMER, m.MAN_IK, m.MAN_ID, null::int as Termine,
                      case when (select count(1) from ST_MANDANT x where x.MAN_STATUS = 'A') > 1
                           then gp.GRP_MAN_ID || '-' || pm.PMA_NUMMER else p.PAT_NUMMER::varchar end as IndexMember
               from ST_GRUPPE_PATIENT gp
               join ST_GRUPPE g on g.GRU_ID = gp.GRP_GRU_ID
               left join ST_PATIENT p on p.PAT_ID = gp.GRP_PAT_ID
               left join ST_MANDANT m on m.MAN_ID = gp.GRP_MAN_ID
               left join ST_PATIENT_MANDANT pm on pm.PMA_PAT_ID = gp.GRP_PAT_ID and pm.PMA_MAN_ID = gp.GRP_MAN_ID
               where (nullif(pat_id, 0) is null or gp.GRP_PAT_ID = pat_id)
                 and (nullif(gru_id, 0) is null or gp.GRP_GRU_ID = gru_id)
                 and (nullif(pat_id, 0) is not null or nullif(gru_id, 0) is not null)
               order by g.GRU_NAME, gp.GRP_PAT_NACHNAME, gp.GRP_PAT_VORNAME;
    return next c;
end $$;
