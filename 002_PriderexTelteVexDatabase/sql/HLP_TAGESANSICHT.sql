-- Helper (PostgreSQL, for the SQL Server stand-in): PRC_INSERT_MITARBEITER, _RAUM and _GERAET with
-- @tagesansicht = '1' add the new resource as a column (KSP_WOCHENTAG 0, every day) to the system
-- calendar "Tagesansicht" (KAL_SYSTEM, typ 1), which is created with the first resource.
drop function if exists HLP_TAGESANSICHT;
create function HLP_TAGESANSICHT(p_mit_id int, p_rau_id int, p_ger_id int, p_kurz varchar, p_name varchar, p_anm int) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_kal int;
begin
    select k.KAL_ID into v_kal from ST_KALENDER k
    where k.KAL_SYSTEM and k.KAL_STATUS = 'A' order by k.KAL_ID limit 1;
    if v_kal is null then
        insert into ST_KALENDER (KAL_STATUS, KAL_TYP, KAL_NAME, KAL_ORDNER, KAL_SYSTEM, KAL_ANM_ID)
        values ('A', 1, 'Tagesansicht', '', true, p_anm)
        returning KAL_ID into v_kal;
    end if;
    insert into ST_KALENDERSPALTE (KSP_KAL_ID, KSP_MIT_ID, KSP_RAU_ID, KSP_GER_ID, KSP_KURZ, KSP_NAME, KSP_WOCHENTAG, KSP_FOLGE, KSP_ANM_ID)
    values (v_kal, p_mit_id, p_rau_id, p_ger_id, p_kurz, p_name, 0,
            coalesce((select max(s.KSP_FOLGE) from ST_KALENDERSPALTE s where s.KSP_KAL_ID = v_kal), 0) + 1, p_anm);
    return v_kal;
end $$;
