-- PRC_UPDATE_URLAUB (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub moves the leave that the day
-- appointment @old_ter_id belongs to (UDF_GET_URLAUBSTERMINE) to the employee @mit_id and the days
-- @newBeginn to @newEnde with text @newText: its days are removed and the new ones booked as
-- PRC_INSERT_URLAUB does; the free slots of the old and the new days are rebuilt there.
drop function if exists PRC_UPDATE_URLAUB;
create function PRC_UPDATE_URLAUB(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null,
    old_ter_id int default null,
    newtext varchar default null,
    newbeginn timestamp default null,
    newende timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    t ST_TERMIN%rowtype;
begin
    select * into t from ST_TERMIN x where x.TER_ID = old_ter_id and x.TER_TYP = 6;
    if t.TER_ID is null then
        return 0;
    end if;
    perform PRC_DELETE_URLAUB(ben_kurz => ben_kurz, anm_zeit => anm_zeit, ter_id => old_ter_id);
    perform PRC_INSERT_URLAUB(ben_kurz => ben_kurz, anm_zeit => anm_zeit, mit_id => coalesce(mit_id, t.TER_MIT_ID),
                              von => newbeginn, bis => newende, text => coalesce(newtext, t.TER_TEXT));
    return 0;
end $$;
