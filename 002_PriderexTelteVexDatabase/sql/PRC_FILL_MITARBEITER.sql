-- PRC_FILL_MITARBEITER (PostgreSQL, for the SQL Server stand-in): the employees for 020
-- MitarbeiterGrid and the employee combo boxes. Deleted ones (status D) only with @deleted; with
-- @ber_id / @qua_id > 0 only employees of that Berufsgruppe / with that Qualifikation. CheckMember
-- (false) is the check box of TerminlisteDialog's list.
drop function if exists PRC_FILL_MITARBEITER;
create function PRC_FILL_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    ber_id int default null,
    qua_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select m.*, r.RAU_KURZ, concat_ws(' - ', m.MIT_KURZ, m.MIT_NAME) as DisplayMember,
                      false as CheckMember
               from ST_MITARBEITER m left join ST_RAUM r on r.RAU_ID = m.MIT_RAU_ID
               where (coalesce(deleted, false) or coalesce(m.MIT_STATUS, 'A') <> 'D')
                 and (coalesce(ber_id, 0) <= 0 or exists (select 1 from ST_MITARBEITER_BERUFSGRUPPE x where x.MBE_MIT_ID = m.MIT_ID and x.MBE_BER_ID = ber_id))
                 and (coalesce(qua_id, 0) <= 0 or exists (select 1 from ST_MITARBEITER_QUALIFIKATION x where x.MQU_MIT_ID = m.MIT_ID and x.MQU_QUA_ID = qua_id))
               order by m.MIT_KURZ, m.MIT_ID;
    return next c;
end $$;
