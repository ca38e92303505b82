-- PRC_INSERT_GRUPPE_PATIENT (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog adds
-- patient @pat_id to group @gru_id for @beginn..@ende and @anzahl appointments, with the client
-- of IK @ik; error 38 when the patient is in the group already.
drop function if exists PRC_INSERT_GRUPPE_PATIENT;
create function PRC_INSERT_GRUPPE_PATIENT(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null,
    pat_id int default null, beginn timestamp default null, ende timestamp default null,
    anzahl int default null, ik varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    if exists (select 1 from ST_GRUPPE_PATIENT p where p.GRP_GRU_ID = gru_id and p.GRP_PAT_ID = pat_id) then
        retvalue := HLP_ERROR(38, 'PRC_INSERT_GRUPPE_PATIENT');
        return;
    end if;
    insert into ST_GRUPPE_PATIENT (GRP_GRU_ID, GRP_MAN_ID, GRP_PAT_ID, GRP_PAT_NACHNAME, GRP_PAT_VORNAME,
        GRP_PAT_GEBURTSDATUM, GRP_PAT_GESCHLECHT, GRP_ANZAHL, GRP_BEGINN, GRP_ENDE)
    select gru_id, (select m.MAN_ID from ST_MANDANT m where m.MAN_IK = ik order by m.MAN_ID limit 1), pat_id,
        p.PAT_NACHNAME, p.PAT_VORNAME, p.PAT_GEBURTSDATUM, p.PAT_GESCHLECHT, anzahl, beginn, ende
    from (select 1) x left join ST_PATIENT p on p.PAT_ID = pat_id
    returning GRP_ID into v_id;
    retvalue := -v_id;
end $$;
