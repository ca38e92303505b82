-- PRC_GET_KONFLIKT (PostgreSQL, for the SQL Server stand-in): 002 DbTermin.CheckKonfliktAfterInsert
-- and DbSerie.CheckKonflikt read the conflicts of the booked appointment @id: one row per other
-- appointment it conflicts with (TER_ID of that one, key of the caller's table), with the first
-- ST_FEHLER row (FEH_ID, FEH_TEXT) and the booked appointment's TER_TIMESTAMP. The rows are also
-- kept in ST_TERMIN_KONFLIKT for the task list (PRC_FILL_TERMIN_KONFLIKT).
drop function if exists PRC_GET_KONFLIKT;
create function PRC_GET_KONFLIKT(id int default null)
returns table (TER_ID int, FEH_ID int, FEH_TEXT text, TER_TIMESTAMP timestamp)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ter ST_TERMIN%rowtype;
begin
    select * into v_ter from ST_TERMIN t where t.TER_ID = id;
    delete from ST_TERMIN_KONFLIKT k where k.TER_ID = id;
    if v_ter.TER_ID is null or coalesce(v_ter.TER_DELETED, 0) = 1 then
        return;
    end if;
    insert into ST_TERMIN_KONFLIKT (TER_ID, TFE_FEH_ID, TFE_TEXT)
    select id, min(k.FEH_ID), null from HLP_KONFLIKT(id, v_ter.TER_BEGINN, v_ter.TER_ENDE, v_ter.TER_PAT_ID,
        v_ter.TER_MIT_ID, v_ter.TER_RAU_ID, v_ter.TER_GER_ID) k
    where coalesce(v_ter.TER_TYP, 0) <> 7
    group by k.TER_ID;
    update ST_TERMIN_KONFLIKT k set TFE_TEXT = f.FEH_TEXT from ST_FEHLER f
    where k.TER_ID = id and f.FEH_ID = k.TFE_FEH_ID;
    return query
    select min(k.TER_ID), min(k.FEH_ID), min(k.FEH_TEXT), v_ter.TER_TIMESTAMP::timestamp
    from (select distinct on (h.TER_ID) h.TER_ID, h.FEH_ID, h.FEH_TEXT
          from HLP_KONFLIKT(id, v_ter.TER_BEGINN, v_ter.TER_ENDE, v_ter.TER_PAT_ID,
               v_ter.TER_MIT_ID, v_ter.TER_RAU_ID, v_ter.TER_GER_ID) h
          where coalesce(v_ter.TER_TYP, 0) <> 7
          order by h.TER_ID, h.FEH_ID) k
    group by k.TER_ID order by 2;
end $$;
