-- PRC_UPDATE_MITARBEITER (PostgreSQL, for the SQL Server stand-in): 020 MitarbeiterDialog.Update.
-- Stores the employee @id; @status is 'A' (active) or 'I' (deactivated). Deactivating an employee who
-- still has appointments from today on is error 85, one with running series error 86: the dialog then
-- offers MitarbeiterDeactivateDialog, which deletes them, and the user saves again.
drop function if exists PRC_UPDATE_MITARBEITER;
create function PRC_UPDATE_MITARBEITER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    nachname varchar default null,
    vorname varchar default null,
    geburtsdatum timestamp default null,
    geschlecht varchar default null,
    titel varchar default null,
    namenszusatz varchar default null,
    takt int default null,
    "5in2" boolean default false,
    beginn timestamp default null,
    hausbesuch boolean default false,
    text text default null,
    rau_id int default null,
    status varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_name varchar := concat_ws(', ', nullif(nachname, ''), nullif(vorname, ''));
begin
    if status = 'I' and exists (select 1 from ST_TERMIN t where t.TER_MIT_ID = id and coalesce(t.TER_TYP, 0) <> 7
                                and coalesce(t.TER_DELETED, 0) <> 1 and t.TER_BEGINN >= current_date) then
        return HLP_ERROR(85, 'PRC_UPDATE_MITARBEITER');
    elsif status = 'I' and exists (select 1 from ST_SERIE s where s.SER_MIT_ID = id and coalesce(s.SER_STATUS, '') <> 'GELOESCHT'
                                   and (s.SER_ENDE is null or s.SER_ENDE >= current_date)) then
        return HLP_ERROR(86, 'PRC_UPDATE_MITARBEITER');
    end if;
    update ST_MITARBEITER m
    set MIT_KURZ = kurz, MIT_NAME = v_name, MIT_NACHNAME = nachname, MIT_VORNAME = vorname, MIT_TITEL = titel,
        MIT_NAMENSZUSATZ = namenszusatz, MIT_GEBURTSDATUM = geburtsdatum, MIT_GESCHLECHT = nullif(geschlecht, ''),
        MIT_TEXT = text, MIT_TAKT = coalesce(takt, m.MIT_TAKT), MIT_BEGINN = beginn, MIT_5IN2 = coalesce("5in2", false),
        MIT_HAUSBESUCH = coalesce(hausbesuch, false), MIT_RAU_ID = rau_id, MIT_STATUS = coalesce(nullif(status, ''), m.MIT_STATUS),
        MIT_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), MIT_TIMESTAMP = localtimestamp,
        ResourceShortName = kurz, ResourceName = v_name, Modified = 1
    where m.MIT_ID = id;
    update ST_KALENDERSPALTE s set KSP_KURZ = kurz, KSP_NAME = v_name where s.KSP_MIT_ID = id;
    return 0;
end $$;
