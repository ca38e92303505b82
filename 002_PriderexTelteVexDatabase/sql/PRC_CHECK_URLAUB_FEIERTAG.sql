-- PRC_CHECK_URLAUB_FEIERTAG (PostgreSQL, for the SQL Server stand-in): 020 FeiertageDialog recounts the
-- remaining leave of every employee after the holidays changed (a holiday is no leave day).
drop function if exists PRC_CHECK_URLAUB_FEIERTAG;
create function PRC_CHECK_URLAUB_FEIERTAG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_mit_id int;
begin
    for v_mit_id in select distinct m.MUR_MIT_ID from ST_MITARBEITER_URLAUB m where m.MUR_MIT_ID is not null loop
        perform PRC_CHECK_RESTURLAUB(mit_id => v_mit_id);
    end loop;
    return 0;
end $$;
