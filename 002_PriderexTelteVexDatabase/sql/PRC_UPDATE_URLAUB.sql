-- PRC_UPDATE_URLAUB (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub moves the leave @old_ter_id of
-- the employee @mit_id to the days @newBeginn to @newEnde with text @newText; the free slots of the
-- old and the new days are rebuilt.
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
    v_von timestamp := date_trunc('day', least(newbeginn, coalesce(newende, newbeginn)));
    v_bis timestamp := date_trunc('day', greatest(newbeginn, coalesce(newende, newbeginn)));
begin
    select * into t from ST_TERMIN x where x.TER_ID = old_ter_id and x.TER_TYP = 6;
    if t.TER_ID is null then
        return 0;
    end if;
    update ST_TERMIN x set TER_BEGINN = v_von, TER_ENDE = v_bis + interval '1 day',
        TER_DAUER = (extract(epoch from v_bis + interval '1 day' - v_von) / 60)::int, TER_TEXT = coalesce(newtext, x.TER_TEXT),
        TER_MIT_ID = coalesce(mit_id, x.TER_MIT_ID), TER_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), TER_TIMESTAMP = localtimestamp
    where x.TER_ID = old_ter_id;
    perform HLP_URLAUB_TAGE(t.TER_MIT_ID, t.TER_BEGINN, t.TER_ENDE - interval '1 day');
    perform HLP_URLAUB_TAGE(coalesce(mit_id, t.TER_MIT_ID), v_von, v_bis);
    return 0;
end $$;
