-- PRC_CHECK_FREQUENZ (PostgreSQL, for the SQL Server stand-in): 002 DbTermin.CheckKonfliktAfterInsert.
-- Error 88 when the prescription of appointment @id has more booked appointments in that day
-- (AUF_FREQUENZART 'T') or week (otherwise) than AUF_FREQUENZBIS allows.
drop function if exists PRC_CHECK_FREQUENZ;
create function PRC_CHECK_FREQUENZ(anm_id int default null, id int default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ter ST_TERMIN%rowtype;
    v_auf ST_AUFTRAG%rowtype;
    v_von timestamp;
    v_bis timestamp;
begin
    retvalue := 0;
    select * into v_ter from ST_TERMIN t where t.TER_ID = id;
    select * into v_auf from ST_AUFTRAG a where a.AUF_ID = v_ter.TER_AUF_ID;
    if v_auf.AUF_ID is null or coalesce(v_auf.AUF_FREQUENZBIS, 0) <= 0 then
        return;
    end if;
    if v_auf.AUF_FREQUENZART::text = 'T' then
        v_von := date_trunc('day', v_ter.TER_BEGINN);
        v_bis := v_von + interval '1 day';
    else
        v_von := date_trunc('week', v_ter.TER_BEGINN);
        v_bis := v_von + interval '7 days';
    end if;
    if (select count(distinct coalesce(t.TER_GUID::text, t.TER_ID::text)) from ST_TERMIN t
        where t.TER_AUF_ID = v_auf.AUF_ID and coalesce(t.TER_DELETED, 0) <> 1
          and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
          and t.TER_BEGINN >= v_von and t.TER_BEGINN < v_bis) > v_auf.AUF_FREQUENZBIS then
        retvalue := HLP_ERROR(88, 'PRC_CHECK_FREQUENZ');
    end if;
end $$;
