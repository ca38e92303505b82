-- PRC_CREATE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 LeistungImportDialog and
-- MainModule's first setup import the standard services of the professions ticked (@physio, @logo,
-- @ergo: Berufsgruppe PHY, LOG, ERG, made when missing). A service whose short name exists already is
-- left as it is; new ones are made through PRC_INSERT_LEISTUNG. @azure (first setup) changes nothing.
drop function if exists PRC_CREATE_LEISTUNG;
create function PRC_CREATE_LEISTUNG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    physio boolean default false,
    logo boolean default false,
    ergo boolean default false,
    azure boolean default false) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    r record;
    v_ber_id int;
begin
    for r in select k.ber, k.ber_name, k.kurz, k.name, k.dauer from (values
            ('PHY', 'Physiotherapie', 'KG', 'Krankengymnastik', 20),
            ('PHY', 'Physiotherapie', 'KGG', 'Krankengymnastik am Gerät', 60),
            ('PHY', 'Physiotherapie', 'MT', 'Manuelle Therapie', 20),
            ('PHY', 'Physiotherapie', 'MLD30', 'Manuelle Lymphdrainage 30 Minuten', 30),
            ('PHY', 'Physiotherapie', 'KMT', 'Klassische Massagetherapie', 20),
            ('PHY', 'Physiotherapie', 'WT', 'Wärmetherapie', 10),
            ('LOG', 'Logopädie', 'ST30', 'Stimm-, Sprech- und Sprachtherapie 30 Minuten', 30),
            ('LOG', 'Logopädie', 'ST45', 'Stimm-, Sprech- und Sprachtherapie 45 Minuten', 45),
            ('LOG', 'Logopädie', 'ST60', 'Stimm-, Sprech- und Sprachtherapie 60 Minuten', 60),
            ('ERG', 'Ergotherapie', 'MOT', 'Motorisch-funktionelle Behandlung', 30),
            ('ERG', 'Ergotherapie', 'SEN', 'Sensomotorisch-perzeptive Behandlung', 45),
            ('ERG', 'Ergotherapie', 'PSY', 'Psychisch-funktionelle Behandlung', 60)) k (ber, ber_name, kurz, name, dauer)
        where (k.ber = 'PHY' and coalesce(physio, false)) or (k.ber = 'LOG' and coalesce(logo, false)) or (k.ber = 'ERG' and coalesce(ergo, false))
    loop
        v_ber_id := (select min(b.BER_ID) from ST_BERUFSGRUPPE b where b.BER_KURZ = r.ber and coalesce(b.BER_STATUS, 'A') <> 'D');
        if v_ber_id is null then
            insert into ST_BERUFSGRUPPE (BER_KURZ, BER_NAME, BER_STATUS) values (r.ber, r.ber_name, 'A') returning BER_ID into v_ber_id;
        end if;
        if not exists (select 1 from ST_LEISTUNG l where upper(l.LEI_KURZ) = upper(r.kurz) and coalesce(l.LEI_STATUS, 'A') <> 'D') then
            perform PRC_INSERT_LEISTUNG(ben_kurz => ben_kurz, anm_zeit => anm_zeit, kurz => r.kurz, name => r.name, dauer => r.dauer,
                                        ber_id => v_ber_id);
        end if;
    end loop;
    return 0;
end $$;
