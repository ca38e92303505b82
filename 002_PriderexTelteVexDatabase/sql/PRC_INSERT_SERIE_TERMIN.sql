-- PRC_INSERT_SERIE_TERMIN (PostgreSQL, for the SQL Server stand-in): 002 DbSerie books one
-- appointment of series @ser_id on @datum (at the series' time of day, with its length,
-- resources, patient, group and service; text @betreff). The new TER_ID comes back as the
-- negative return value; error 4 when a resource of the series is booked then. It is one part of
-- its date (PRC_INIT_SERIE gives the parts one TER_GUID); TER_FOLGE stays for passive services.
drop function if exists PRC_INSERT_SERIE_TERMIN;
create function PRC_INSERT_SERIE_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, ser_id int default null,
    datum timestamp default null, betreff varchar default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ser ST_SERIE%rowtype;
    v_beginn timestamp;
    v_id int;
begin
    select * into v_ser from ST_SERIE s where s.SER_ID = ser_id;
    if v_ser.SER_ID is null then
        retvalue := HLP_ERROR(39, 'PRC_INSERT_SERIE_TERMIN');
        return;
    end if;
    v_beginn := date_trunc('day', datum) + (coalesce(v_ser.SER_BEGINN, datum) - date_trunc('day', coalesce(v_ser.SER_BEGINN, datum)));
    if exists (select 1 from HLP_KONFLIKT(null, v_beginn, v_beginn + make_interval(mins => coalesce(v_ser.SER_DAUER, 0)),
               null, v_ser.SER_MIT_ID, v_ser.SER_RAU_ID, v_ser.SER_GER_ID) k where k.FEH_ID between 104 and 106) then
        retvalue := HLP_ERROR(4, 'PRC_INSERT_SERIE_TERMIN');
        return;
    end if;
    insert into ST_TERMIN (TER_GUID, TER_TYP, TER_STATUS, TER_BEGINN, TER_DAUER, TER_TEXT, TER_AUF_ID, TER_PAT_ID,
        TER_GRU_ID, TER_GRU_MINIMUM, TER_GRU_MAXIMUM, TER_LEI_ID, TER_LGR_ID, TER_LEI_FARBE, TER_MIT_ID,
        TER_RAU_ID, TER_GER_ID, TER_SER_ID, TER_HAUSBESUCH, TER_SMS, TER_DELETED, TER_ANM_ID,
        TER_BEN_KURZ, TER_TIMESTAMP)
    values (newid(), coalesce(v_ser.SER_TYP, 1), coalesce(nullif(v_ser.SER_STATUS, ''), 'TERMINIERT'), v_beginn,
        v_ser.SER_DAUER, coalesce(betreff, v_ser.SER_TEXT), v_ser.SER_AUF_ID, v_ser.SER_PAT_ID, v_ser.SER_GRU_ID,
        v_ser.SER_GRU_MINIMUM, v_ser.SER_GRU_MAXIMUM, v_ser.SER_LEI_ID, v_ser.SER_LGR_ID, v_ser.SER_LEI_FARBE,
        v_ser.SER_MIT_ID, v_ser.SER_RAU_ID, v_ser.SER_GER_ID, v_ser.SER_ID,
        v_ser.SER_HAUSBESUCH, v_ser.SER_SMS, 0, HLP_ANM_ID(ben_kurz, anm_zeit), ben_kurz, localtimestamp)
    returning TER_ID into v_id;
    perform HLP_TERMIN_NAMEN(v_id);
    update ST_SERIE s set SER_MAXBEGINN = greatest(s.SER_MAXBEGINN, v_beginn) where s.SER_ID = ser_id;
    retvalue := -v_id;
end $$;
