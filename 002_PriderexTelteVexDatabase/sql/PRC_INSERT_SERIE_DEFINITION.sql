-- PRC_INSERT_SERIE_DEFINITION (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog defines a
-- series of pattern @muster. The ids it staged before under area PRC_INSERT_SERIE (ST_PARAMETER
-- of this user and login: @pat_id, @auf_id, @gru_id, @gru_minimum/maximum with folge 0; per
-- service or meeting participant folge 1, 2, ... with @lei_id, @lgr_id, @dauer, @mit_id,
-- @rau_id, @ger_id) give one ST_SERIE row per part, all with one SER_GUID (a single row when
-- there are no parts; a meeting's part names its participant in SER_ART, SER_KURZ and SER_NAME, as
-- SerieDialog lists them). The first SER_ID comes back as the negative return value; PRC_INIT_SERIE
-- books the appointments. An @ende before @beginn (the empty end date of a series without end or
-- ending after a count) stores no end. @force and @wegegeld are accepted as passed.
drop function if exists PRC_INSERT_SERIE_DEFINITION;
create function PRC_INSERT_SERIE_DEFINITION(
    ben_kurz varchar default null, anm_zeit varchar default null, typ int default null,
    muster varchar default null, farbe int default null, inout beginn timestamp default null,
    dauer int default null, ende timestamp default null, status varchar default null,
    hausbesuch boolean default null, wegegeld boolean default null, betreff varchar default null,
    text varchar default null, force boolean default null, sms int default null,
    out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_guid uuid := newid();
    v_first int;
    v_id int;
    v_folge int;
    v_teile int[];
begin
    create temp table if not exists hlp_serie_par (folge int, name varchar, wert int) on commit drop;
    delete from hlp_serie_par;
    insert into hlp_serie_par
    select p.PAR_FOLGE, lower(p.PAR_NAME), nullif(p.PAR_WERT, '')::int from ST_PARAMETER p
    where p.PAR_BEREICH = 'PRC_INSERT_SERIE' and upper(p.PAR_BEN_KURZ) = upper(ben_kurz);
    v_teile := array(select distinct h.folge from hlp_serie_par h where h.folge > 0
                     and (h.name in ('@lei_id', '@lgr_id') or typ = 5) order by 1);
    if cardinality(v_teile) = 0 then
        v_teile := array[0];
    end if;
    foreach v_folge in array v_teile loop
        insert into ST_SERIE (SER_GUID, SER_TYP, SER_STATUS, SER_BETREFF, SER_TEXT, SER_MUSTER,
            SER_STARTDATUM, SER_BEGINN, SER_ENDE, SER_DAUER, SER_SORT, SER_ABGESETZT, SER_HAUSBESUCH,
            SER_SMS, SER_LEI_FARBE, SER_PAT_ID, SER_AUF_ID, SER_GRU_ID, SER_GRU_MINIMUM, SER_GRU_MAXIMUM,
            SER_LEI_ID, SER_LGR_ID, SER_MIT_ID, SER_RAU_ID, SER_GER_ID, SER_ANM_ID, SER_TIMESTAMP)
        select v_guid, typ, status, betreff, text, muster, beginn, beginn, case when ende >= beginn then ende end,
            coalesce(x.dauer, dauer), v_folge, null, hausbesuch, sms, farbe,
            x.pat_id, x.auf_id, x.gru_id, x.gru_minimum, x.gru_maximum, x.lei_id, x.lgr_id,
            x.mit_id, x.rau_id, x.ger_id, HLP_ANM_ID(ben_kurz, anm_zeit), localtimestamp
        from (select
            max(h.wert) filter (where h.name = '@pat_id' and h.folge = 0) as pat_id,
            max(h.wert) filter (where h.name = '@auf_id' and h.folge = 0) as auf_id,
            max(h.wert) filter (where h.name = '@gru_id' and h.folge = 0) as gru_id,
            max(h.wert) filter (where h.name = '@gru_minimum' and h.folge = 0) as gru_minimum,
            max(h.wert) filter (where h.name = '@gru_maximum' and h.folge = 0) as gru_maximum,
            max(h.wert) filter (where h.name = '@lei_id' and h.folge = v_folge) as lei_id,
            max(h.wert) filter (where h.name = '@lgr_id' and h.folge = v_folge) as lgr_id,
            max(h.wert) filter (where h.name = '@dauer' and h.folge = v_folge) as dauer,
            coalesce(max(h.wert) filter (where h.name = '@mit_id' and h.folge = v_folge),
                     max(h.wert) filter (where h.name = '@mit_id' and h.folge = 0)) as mit_id,
            coalesce(max(h.wert) filter (where h.name = '@rau_id' and h.folge = v_folge),
                     max(h.wert) filter (where h.name = '@rau_id' and h.folge = 0)) as rau_id,
            coalesce(max(h.wert) filter (where h.name = '@ger_id' and h.folge = v_folge),
                     max(h.wert) filter (where h.name = '@ger_id' and h.folge = 0)) as ger_id
            from hlp_serie_par h) x
        returning SER_ID into v_id;
        v_first := coalesce(v_first, v_id);
    end loop;
    update ST_SERIE s set SER_PAT_NACHNAME = p.PAT_NACHNAME, SER_PAT_VORNAME = p.PAT_VORNAME,
        SER_PAT_NAME = p.PAT_NAME, SER_PAT_GEBURTSDATUM = p.PAT_GEBURTSDATUM, SER_PAT_GESCHLECHT = p.PAT_GESCHLECHT
    from ST_PATIENT p where s.SER_GUID = v_guid and p.PAT_ID = s.SER_PAT_ID;
    update ST_SERIE s set SER_LEI_KURZ = l.LEI_KURZ, SER_LEI_FARBE = coalesce(s.SER_LEI_FARBE, l.LEI_FARBE)
    from ST_LEISTUNG l where s.SER_GUID = v_guid and l.LEI_ID = s.SER_LEI_ID;
    update ST_SERIE s set SER_GRU_NAME = g.GRU_NAME
    from ST_GRUPPE g where s.SER_GUID = v_guid and g.GRU_ID = s.SER_GRU_ID;
    update ST_SERIE s set SER_AUF_NUMMER = a.AUF_NUMMER
    from ST_AUFTRAG a where s.SER_GUID = v_guid and a.AUF_ID = s.SER_AUF_ID;
    update ST_SERIE s set SER_KURZ = coalesce(m.MIT_KURZ, r.RAU_KURZ, g.GER_KURZ), SER_NAME = coalesce(m.MIT_NAME, r.RAU_NAME, g.GER_NAME),
        SER_ART = case when m.MIT_ID is not null then 'Mitarbeiter' when r.RAU_ID is not null then 'Raum' when g.GER_ID is not null then 'Gerät' end
    from ST_SERIE x left join ST_MITARBEITER m on m.MIT_ID = x.SER_MIT_ID left join ST_RAUM r on r.RAU_ID = x.SER_RAU_ID
    left join ST_GERAET g on g.GER_ID = x.SER_GER_ID
    where x.SER_ID = s.SER_ID and s.SER_GUID = v_guid and typ = 5;
    retvalue := -v_first;
end $$;
