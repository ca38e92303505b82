-- PRC_INSERT_TARIF (PostgreSQL, for the SQL Server stand-in): 020 TarifDialog and 014 XmlTarif insert an
-- active tariff of the client whose IK is @ik and return its id negated.
drop function if exists PRC_INSERT_TARIF;
create function PRC_INSERT_TARIF(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ik varchar default null,
    kurz varchar default null,
    name varchar default null,
    privat boolean default false,
    text varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_TARIF (TAR_MAN_ID, TAR_KURZ, TAR_NAME, TAR_TEXT, TAR_STATUS, TAR_PRIVAT, TAR_ANM_ID, TAR_TIMESTAMP)
    values (HLP_MANDANT_IK(ik), kurz, name, text, 'A', coalesce(privat, false), HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning TAR_ID into v_id;
    return -v_id;
end $$;
