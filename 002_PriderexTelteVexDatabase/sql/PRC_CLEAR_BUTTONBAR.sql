-- PRC_CLEAR_BUTTONBAR (PostgreSQL, for the SQL Server stand-in): 020 ButtonBarForm removes the signed-in
-- user's buttons before it saves them again (PRC_INSERT_BUTTONBAR).
drop function if exists PRC_CLEAR_BUTTONBAR;
create function PRC_CLEAR_BUTTONBAR(
    ben_kurz varchar default null,
    anm_zeit timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_BUTTONBAR b where b.BAR_BEN_ID = (select min(u.BEN_ID) from ST_BENUTZER u where upper(u.BEN_KURZ) = upper(ben_kurz));
    return 0;
end $$;
