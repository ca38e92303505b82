-- Helper (PostgreSQL, for the SQL Server stand-in): enters into the new appointment p_ter_id of
-- group p_gru_id the group's patients whose time span covers its day (PRC_INSERT_TERMIN_GRUPPE,
-- which puts them on its waiting list when it is full), for PRC_INSERT_GRUPPE_TERMIN and
-- PRC_INSERT_TERMIN.
drop function if exists HLP_GRUPPE_TEILNEHMER;
create function HLP_GRUPPE_TEILNEHMER(p_ter_id int, p_gru_id int, p_ben_kurz varchar, p_anm_zeit varchar) returns void
language plpgsql as $$
declare
    r record;
begin
    for r in select p.GRP_PAT_ID, p.GRP_MAN_ID from ST_GRUPPE_PATIENT p join ST_TERMIN t on t.TER_ID = p_ter_id
             where p.GRP_GRU_ID = p_gru_id
               and (p.GRP_BEGINN is null or p.GRP_BEGINN::date <= t.TER_BEGINN::date)
               and (p.GRP_ENDE is null or p.GRP_ENDE::date >= t.TER_BEGINN::date) loop
        perform PRC_INSERT_TERMIN_GRUPPE(ben_kurz => p_ben_kurz, anm_zeit => p_anm_zeit, ter_id => p_ter_id,
            gru_id => p_gru_id, pat_id => r.GRP_PAT_ID, man_id => r.GRP_MAN_ID);
    end loop;
    delete from ST_ERROR e where e.ResultName = 'PRC_INSERT_TERMIN_GRUPPE';
end $$;
