-- PRC_CREATE_LEISTUNG_BLANKO (PostgreSQL, for the SQL Server stand-in): 020 MainModule runs it once
-- ("Ergo-Blankoleistungen aktualisieren") with @physio, @logo and @ergo. For each field asked for
-- it makes sure that an active blanko service (LEI_BLANKO) exists, so that blanko prescriptions of
-- that field can be planned.
drop function if exists PRC_CREATE_LEISTUNG_BLANKO;
create function PRC_CREATE_LEISTUNG_BLANKO(
    ben_kurz varchar default null,
    anmzeit timestamp default null,
    physio boolean default false,
    logo boolean default false,
    ergo boolean default false) returns int
language plpgsql as $$
declare
    v_anm int := HLP_ANMELDUNG(ben_kurz, anmzeit);
    f record;
begin
    for f in select * from (values (physio, 'BLANKO PT', 'Blankoverordnung Physiotherapie'),
                                   (logo, 'BLANKO LO', 'Blankoverordnung Logopädie'),
                                   (ergo, 'BLANKO ER', 'Blankoverordnung Ergotherapie')) v(aktiv, kurz, name)
             where v.aktiv
    loop
        if not exists (select 1 from ST_LEISTUNG l where l.LEI_KURZ = f.kurz) then
            insert into ST_LEISTUNG (LEI_GUID, LEI_KURZ, LEI_NAME, LEI_DAUER, LEI_BLANKO, LEI_EINMALIG, LEI_HAUSBESUCH,
                LEI_VORBEREITUNG, LEI_NACHBEREITUNG, LEI_STATUS, LEI_ANM_ID, LEI_TIMESTAMP, Modified)
            values (gen_random_uuid(), f.kurz, f.name, 30, true, 0, false, false, false, 'A', v_anm, localtimestamp, 0);
        end if;
    end loop;
    return 0;
end $$;
