-- PRC_INSERT_KALENDERSPALTE (PostgreSQL, for the SQL Server stand-in): 020 KalenderDialog.SaveSpalten
-- writes each column of the calendar @kal_id: one resource (@mit_id, @rau_id or @ger_id), weekday
-- @wochentag (0 = the day shown), order @folge and service @lei_id. Short and long name come from the
-- resource; the id is returned negated.
drop function if exists PRC_INSERT_KALENDERSPALTE;
create function PRC_INSERT_KALENDERSPALTE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kal_id int default null,
    mit_id int default null,
    rau_id int default null,
    ger_id int default null,
    wochentag int default null,
    folge int default null,
    lei_id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_KALENDERSPALTE (KSP_KAL_ID, KSP_KAL_NAME, KSP_MIT_ID, KSP_RAU_ID, KSP_GER_ID, KSP_LEI_ID, KSP_LEI_KURZ,
        KSP_KURZ, KSP_NAME, KSP_WOCHENTAG, KSP_FOLGE, KSP_ANM_ID)
    select kal_id, (select k.KAL_NAME from ST_KALENDER k where k.KAL_ID = kal_id), mit_id, rau_id, ger_id, lei_id,
        (select l.LEI_KURZ from ST_LEISTUNG l where l.LEI_ID = lei_id),
        coalesce(m.MIT_KURZ, r.RAU_KURZ, g.GER_KURZ), coalesce(m.MIT_NAME, r.RAU_NAME, g.GER_NAME),
        coalesce(wochentag, 0), folge, HLP_ANMELDUNG(ben_kurz, anm_zeit)
    from (select 1) x
    left join ST_MITARBEITER m on m.MIT_ID = mit_id
    left join ST_RAUM r on r.RAU_ID = rau_id
    left join ST_GERAET g on g.GER_ID = ger_id
    returning KSP_ID into v_id;
    return -v_id;
end $$;
