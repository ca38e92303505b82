-- PRC_DELETE_KALENDER (PostgreSQL, for the SQL Server stand-in): after 020 MitarbeiterDialog,
-- RaumDialog or GeraetDialog deleted a resource (@mit_id, @rau_id or @ger_id), its calendar columns
-- go, and calendars other than the system calendar that are left without columns are marked deleted.
drop function if exists PRC_DELETE_KALENDER;
create function PRC_DELETE_KALENDER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_kal int[];
begin
    with d as (
        delete from ST_KALENDERSPALTE s
        where (mit_id is not null and s.KSP_MIT_ID = mit_id) or (rau_id is not null and s.KSP_RAU_ID = rau_id)
           or (ger_id is not null and s.KSP_GER_ID = ger_id)
        returning s.KSP_KAL_ID)
    select array_agg(distinct d.KSP_KAL_ID) into v_kal from d;
    update ST_KALENDER k set KAL_STATUS = 'D', KAL_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), KAL_TIMESTAMP = localtimestamp
    where k.KAL_ID = any(v_kal) and not coalesce(k.KAL_SYSTEM, false)
      and not exists (select 1 from ST_KALENDERSPALTE s where s.KSP_KAL_ID = k.KAL_ID);
    return 0;
end $$;
