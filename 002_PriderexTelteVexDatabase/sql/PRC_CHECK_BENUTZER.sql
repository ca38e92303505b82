-- PRC_CHECK_BENUTZER (PostgreSQL, for the SQL Server stand-in): 020 BenutzerDialog asks before deleting
-- whether the user @id may go: the built-in users (SUPER, XML, SMS, WEB) are an error (ST_ERROR row,
-- return value > 0) whose ResultText names where they are used.
drop function if exists PRC_CHECK_BENUTZER;
create function PRC_CHECK_BENUTZER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_BENUTZER b where b.BEN_ID = id and upper(b.BEN_KURZ) in ('SUPER', 'XML', 'SMS', 'WEB')) then
        return HLP_ERROR(99, 'PRC_CHECK_BENUTZER', 'TelteVex');
    end if;
    return 0;
end $$;
