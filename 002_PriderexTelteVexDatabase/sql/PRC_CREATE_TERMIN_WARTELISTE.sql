-- PRC_CREATE_TERMIN_WARTELISTE (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog,
-- AuftragDialog, TerminGrid fill a freed place of group appointment @ter_id with the first entry
-- of its waiting list; error 39 when the list is empty. Their commands read a result record
-- (DbCommand.HasResult), so an error (also one of PRC_INSERT_TERMIN_GRUPPE) is moved from ST_ERROR
-- into the login's ##ResultRecord_<ANM_ID>.
drop function if exists PRC_CREATE_TERMIN_WARTELISTE;
create function PRC_CREATE_TERMIN_WARTELISTE(
    ben_kurz varchar default null, anm_zeit varchar default null, ter_id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_w ST_TERMIN_WARTELISTE%rowtype;
    v_table text := format('%I', '##resultrecord_' || coalesce(HLP_ANM_ID(ben_kurz, anm_zeit), 0));
begin
    select * into v_w from ST_TERMIN_WARTELISTE w where w.TER_ID = ter_id order by w.TER_FOLGE, w.TER_TIMESTAMP limit 1;
    if v_w.TER_ID is null then
        retvalue := HLP_ERROR(39, 'PRC_CREATE_TERMIN_WARTELISTE');
    else
        perform PRC_DELETE_TERMIN_WARTELISTE(ben_kurz => ben_kurz, anm_zeit => anm_zeit, ter_id => ter_id, pat_id => v_w.TER_PAT_ID);
        select i.retvalue into retvalue from PRC_INSERT_TERMIN_GRUPPE(ben_kurz => ben_kurz, anm_zeit => anm_zeit,
            ter_id => ter_id, gru_id => v_w.TER_GRU_ID, pat_id => v_w.TER_PAT_ID, man_id => v_w.TER_MAN_ID) i;
    end if;
    if retvalue > 0 then
        execute 'create temp table if not exists ' || v_table || ' (resulterror int, resultid int, resultname text, resulttype text, resulttext text)';
        execute 'insert into ' || v_table || ' select ResultError, ResultId, ResultName, ResultType, ResultText from ST_ERROR where Id = $1' using retvalue;
        delete from ST_ERROR e where e.Id = retvalue;
    end if;
end $$;
