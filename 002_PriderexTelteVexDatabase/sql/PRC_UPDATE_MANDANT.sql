-- PRC_UPDATE_MANDANT (PostgreSQL, for the SQL Server stand-in): 014 XmlMandant writes the client @id
-- (@kurz, @name, @ik and @status when given). @text has no column and is not kept.
drop function if exists PRC_UPDATE_MANDANT;
create function PRC_UPDATE_MANDANT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    text varchar default null,
    ik varchar default null,
    status varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_MANDANT m set MAN_KURZ = kurz, MAN_NAME = name, MAN_IK = ik, MAN_STATUS = coalesce(nullif(status, ''), m.MAN_STATUS),
        MAN_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), MAN_TIMESTAMP = localtimestamp
    where m.MAN_ID = id;
    return 0;
end $$;
