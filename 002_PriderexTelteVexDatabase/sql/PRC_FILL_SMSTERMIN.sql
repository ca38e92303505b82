-- PRC_FILL_SMSTERMIN (PostgreSQL, for the SQL Server stand-in): 010 SmsTerminReader reads the
-- appointments due for an SMS reminder: TER_SMS 0 or 1 (the SMS state the reader handles; 2 sent,
-- 3 error, 4 no recipient), starting within the lead time Global/SMSVOrlauf (days, as
-- DbShortMessageSettings.Vorlauf keeps it), not deleted or cancelled, with the patient's mobile number (MOBIL), PAT_ID
-- and ALLOW_SMS (1 when the patient accepts single or group SMS).
drop function if exists PRC_FILL_SMSTERMIN;
create function PRC_FILL_SMSTERMIN()
returns table (TER_ID int, TER_TYP int, PAT_ID int, TER_SMS int, MOBIL varchar, ALLOW_SMS int, TER_BEGINN timestamp)
language sql stable as $$
    select t.TER_ID, t.TER_TYP, p.PAT_ID, t.TER_SMS, coalesce(nullif(t.TER_MOBIL, ''), p.PAT_MOBIL)::varchar,
           case when (t.TER_GRU_ID is null and coalesce(p.PAT_SMSEINZEL, false))
                  or (t.TER_GRU_ID is not null and coalesce(p.PAT_SMSGRUPPE, false)) then 1 else 0 end,
           t.TER_BEGINN::timestamp
    from ST_TERMIN t join ST_PATIENT p on p.PAT_ID = t.TER_PAT_ID
    where coalesce(t.TER_SMS, 0) in (0, 1) and t.TER_SMSDATUM is null
      and coalesce(t.TER_DELETED, 0) <> 1 and coalesce(t.TER_STATUS, '') not in ('GELOESCHT', 'ABGESAGT')
      and t.TER_BEGINN > localtimestamp and t.TER_BEGINN <= localtimestamp + make_interval(days => coalesce((select nullif(a.AUS_WERT, '')::int from ST_AUSWAHL a
                                        where a.AUS_GRUPPE = 'Global' and a.AUS_NAME = 'SMSVOrlauf' limit 1), 0))
    order by t.TER_BEGINN
$$;
