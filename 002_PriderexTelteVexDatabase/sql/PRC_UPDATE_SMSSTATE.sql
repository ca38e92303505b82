-- PRC_UPDATE_SMSSTATE (PostgreSQL, for the SQL Server stand-in): 002 DbSms and 010 SmsTerminReader
-- (also as "PRC_UPDATE_SMSSTATE ter_id,pat_id,state") write the SMS state @state of the appointment
-- @ter_id for the patient @pat_id: TER_SMS of the appointment, or of the patient's place when it is a
-- group appointment.
drop function if exists PRC_UPDATE_SMSSTATE;
create function PRC_UPDATE_SMSSTATE(
    ter_id int default null,
    pat_id int default null,
    state int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_TERMIN_GRUPPE g set TER_SMS = state where g.TER_ID = ter_id and g.TER_PAT_ID = pat_id;
    if not found then
        update ST_TERMIN t set TER_SMS = state, TER_SMSDATUM = localtimestamp where t.TER_ID = ter_id;
    end if;
    return 0;
end $$;
