-- PRC_FILL_GRUPPE_PATIENT_SERIE (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog lists
-- the participants of the group series @ser_id: the patients of group @gru_id (GRP_ columns, with
-- PAT_NUMMER as IndexMember) and, for those in the series' appointments, their prescription
-- (TER_AUF_ID, TER_AUF_NUMMER, AUF_DATUM).
drop function if exists PRC_FILL_GRUPPE_PATIENT_SERIE;
create function PRC_FILL_GRUPPE_PATIENT_SERIE(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    ser_id int default null)
returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select gp.GRP_ID, gp.GRP_GRU_ID, gp.GRP_MAN_ID, gp.GRP_PAT_ID, gp.GRP_PAT_NACHNAME,
                      gp.GRP_PAT_VORNAME, gp.GRP_PAT_GEBURTSDATUM, gp.GRP_PAT_GESCHLECHT,
                      p.PAT_NUMMER as IndexMember, a.AUF_ID as TER_AUF_ID, a.AUF_NUMMER as TER_AUF_NUMMER, a.AUF_DATUM
               from ST_GRUPPE_PATIENT gp
               left join ST_PATIENT p on p.PAT_ID = gp.GRP_PAT_ID
               left join lateral (select max(tg.TER_AUF_ID) as auf_id from ST_TERMIN_GRUPPE tg
                                  join ST_TERMIN t on t.TER_ID = tg.TER_ID and t.TER_SER_ID = ser_id
                                  where tg.TER_PAT_ID = gp.GRP_PAT_ID) x on true
               left join ST_AUFTRAG a on a.AUF_ID = x.auf_id
               where gp.GRP_GRU_ID = gru_id
               order by gp.GRP_PAT_NACHNAME, gp.GRP_PAT_VORNAME;
    return next c;
end $$;
