-- PRC_INSERT_AUFTRAG_TERMIN (PostgreSQL, for the SQL Server stand-in): 020 CalendarForm books one
-- appointment of prescription @auf_id at @beginn: its open service lines (ST_AUFTRAG_LEISTUNG in
-- ALE_FOLGE order) one after the other through PRC_INSERT_AUFTRAG_TERMIN_LEISTUNG, all with one
-- TER_GUID (the parts of one appointment; TER_FOLGE stays for passive services). Error 19 when
-- nothing is open; a failing part undoes the booking and is the error.
-- The first TER_ID comes back as the negative return value.
drop function if exists PRC_INSERT_AUFTRAG_TERMIN;
create function PRC_INSERT_AUFTRAG_TERMIN(
    ben_kurz varchar default null, anm_zeit varchar default null, auf_id int default null,
    beginn timestamp default null, mit_id int default null, rau_id int default null, ger_id int default null,
    status varchar default null, recalc boolean default null, temp boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    r record;
    v_t timestamp := beginn;
    v_ret int;
    v_first int;
    v_guid uuid := newid();
begin
    for r in select a.ALE_ID from ST_AUFTRAG_LEISTUNG a where a.ALE_AUF_ID = auf_id and coalesce(a.ALE_OFFEN, 1) > 0
             order by a.ALE_FOLGE, a.ALE_ID loop
        select i.retvalue into v_ret from PRC_INSERT_AUFTRAG_TERMIN_LEISTUNG(ben_kurz => ben_kurz, anm_zeit => anm_zeit,
            ale_id => r.ALE_ID, beginn => v_t, mit_id => mit_id, rau_id => rau_id, ger_id => ger_id,
            status => status, temp => temp) i;
        if v_ret >= 0 then
            raise exception using message = coalesce((select e.ResultText from ST_ERROR e where e.Id = v_ret), 'PRC_INSERT_AUFTRAG_TERMIN');
        end if;
        update ST_TERMIN t set TER_GUID = v_guid, TER_NOTRIGGER = 1 where t.TER_ID = -v_ret;
        v_t := (select t.TER_ENDE from ST_TERMIN t where t.TER_ID = -v_ret);
        v_first := coalesce(v_first, -v_ret);
    end loop;
    if v_first is null then
        retvalue := HLP_ERROR(19, 'PRC_INSERT_AUFTRAG_TERMIN');
    else
        retvalue := -v_first;
    end if;
end $$;
