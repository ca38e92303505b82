-- PRC_GET_MITARBEITER_ADRESSE (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog loads
-- the employee's address (ST_ADRESSE, linked by MIT_ADR_ID) and later saves it by its ADR_ID through
-- PRC_UPDATE_ADRESSE, so an employee without one gets an empty address here.
drop function if exists PRC_GET_MITARBEITER_ADRESSE;
create function PRC_GET_MITARBEITER_ADRESSE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    mit_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
    v_adr int;
begin
    select m.MIT_ADR_ID into v_adr from ST_MITARBEITER m where m.MIT_ID = mit_id;
    if v_adr is null and exists (select 1 from ST_MITARBEITER m where m.MIT_ID = mit_id) then
        insert into ST_ADRESSE (ADR_STATUS, ADR_ANM_ID) values ('A', HLP_ANMELDUNG(ben_kurz, anm_zeit))
        returning ADR_ID into v_adr;
        update ST_MITARBEITER m set MIT_ADR_ID = v_adr where m.MIT_ID = mit_id;
    end if;
    open c for select * from ST_ADRESSE a where a.ADR_ID = v_adr;
    return next c;
end $$;
