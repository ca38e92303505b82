-- PRC_DELETE_URLAUB (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub (020 MitarbeiterDialog,
-- UrlaubTimeLineForm) removes the leave that the day appointment @ter_id belongs to (UDF_GET_URLAUBSTERMINE),
-- TER_DELETED = 1; with @beginn/@ende only its days from @beginn to @ende. The employee's free slots of
-- the freed days are rebuilt.
drop function if exists PRC_DELETE_URLAUB;
create function PRC_DELETE_URLAUB(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ter_id int default null,
    beginn timestamp default null,
    ende timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    t ST_TERMIN%rowtype;
    v_von timestamp;
    v_bis timestamp;
begin
    select * into t from ST_TERMIN x where x.TER_ID = ter_id and x.TER_TYP = 6 and coalesce(x.TER_DELETED, 0) <> 1;
    if t.TER_ID is null then
        return 0;
    end if;
    select greatest(u.URT_VON, date_trunc('day', coalesce(beginn, u.URT_VON))), least(u.URT_BIS, date_trunc('day', coalesce(ende, u.URT_BIS)))
    into v_von, v_bis
    from UDF_GET_URLAUBSTERMINE(t.TER_MIT_ID, 0, true, false) u where t.TER_BEGINN >= u.URT_VON and t.TER_BEGINN < u.URT_BIS + interval '1 day';
    update ST_TERMIN x set TER_DELETED = 1, TER_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), TER_TIMESTAMP = localtimestamp
    where x.TER_MIT_ID = t.TER_MIT_ID and x.TER_TYP = 6 and coalesce(x.TER_DELETED, 0) <> 1
      and x.TER_BEGINN >= v_von and x.TER_BEGINN < v_bis + interval '1 day';
    perform HLP_URLAUB_TAGE(t.TER_MIT_ID, v_von, v_bis);
    return 0;
end $$;
