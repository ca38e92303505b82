-- PRC_INSERT_MANDANT (PostgreSQL, for the SQL Server stand-in): 014 XmlMandant inserts an active client
-- (@kurz, @name, @ik) and returns its id negated. @text has no column and is not kept. The practice's
-- first client (ST_MANDANT's base row, no IK yet) takes the first IK it is given, with the patients,
-- prescriptions, categories and tariffs entered so far, so that the interface finds them by that IK.
drop function if exists PRC_INSERT_MANDANT;
create function PRC_INSERT_MANDANT(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kurz varchar default null,
    name varchar default null,
    text varchar default null,
    ik varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    update ST_MANDANT m set MAN_KURZ = kurz, MAN_NAME = name, MAN_IK = ik, MAN_STATUS = 'A',
        MAN_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), MAN_TIMESTAMP = localtimestamp
    where m.MAN_ID = (select min(x.MAN_ID) from ST_MANDANT x) and coalesce(m.MAN_IK, '') = '' and coalesce(ik, '') <> ''
    returning m.MAN_ID into v_id;
    if v_id is not null then
        return -v_id;
    end if;
    insert into ST_MANDANT (MAN_KURZ, MAN_NAME, MAN_IK, MAN_ORDNER, MAN_STATUS, MAN_ANM_ID, MAN_TIMESTAMP)
    values (kurz, name, ik, '', 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning MAN_ID into v_id;
    return -v_id;
end $$;
