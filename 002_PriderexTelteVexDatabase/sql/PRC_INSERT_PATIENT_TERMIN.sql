-- PRC_INSERT_PATIENT_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm books an
-- appointment of patient @pat_id for service @lei_id at @beginn (its LEI_DAUER, else 30 minutes)
-- with the given resources, through PRC_INSERT_TERMIN (the first resource conflict is the
-- error). @temp marks it as not yet confirmed; @recalc as passed. The new TER_ID comes back as
-- the negative return value.
drop function if exists PRC_INSERT_PATIENT_TERMIN;
create function PRC_INSERT_PATIENT_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, pat_id int default null,
    beginn timestamp default null, mit_id int default null, rau_id int default null, ger_id int default null,
    lei_id int default null, text varchar default null, status varchar default null,
    recalc boolean default null, temp boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    select i.retvalue into retvalue from PRC_INSERT_TERMIN(ben_kurz => ben_kurz, anm_zeit => anm_zeit, typ => 1,
        beginn => beginn, dauer => coalesce((select nullif(l.LEI_DAUER, 0) from ST_LEISTUNG l where l.LEI_ID = lei_id), 30),
        pat_id => pat_id, lei_id => lei_id, mit_id => mit_id, rau_id => rau_id, ger_id => ger_id,
        text => text, status => status, strict => true,
        kat_id => (select p.PAT_KAT_ID from ST_PATIENT p where p.PAT_ID = pat_id)) i;
    if retvalue < 0 then
        update ST_TERMIN t set TER_TEMP = coalesce(temp, false), TER_NOTRIGGER = 1 where t.TER_ID = -retvalue;
    end if;
end $$;
