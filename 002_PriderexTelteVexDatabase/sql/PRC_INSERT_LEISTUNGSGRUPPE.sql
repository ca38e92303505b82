-- PRC_INSERT_LEISTUNGSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 LeistungsgruppeDialog inserts
-- an active service group and returns its id negated (its services follow through
-- PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG). A short name already in use is error 26.
drop function if exists PRC_INSERT_LEISTUNGSGRUPPE;
create function PRC_INSERT_LEISTUNGSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    kurz varchar default null,
    name varchar default null,
    anzahl int default null,
    preis numeric default null,
    variabel boolean default false,
    unzip boolean default false,
    internet boolean default false) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    if exists (select 1 from ST_LEISTUNGSGRUPPE g where upper(g.LGR_KURZ) = upper(kurz) and coalesce(g.LGR_STATUS, 'A') <> 'D') then
        return HLP_ERROR(26, 'PRC_INSERT_LEISTUNGSGRUPPE');
    end if;
    insert into ST_LEISTUNGSGRUPPE (LGR_GUID, LGR_KURZ, LGR_NAME, LGR_ANZAHL, LGR_PREIS, LGR_INTERNET, LGR_UNZIP, LGR_VARIABEL, LGR_STATUS, LGR_ANM_ID, LGR_TIMESTAMP)
    values (gen_random_uuid(), kurz, name, anzahl, preis, coalesce(internet, false), coalesce(unzip, false), coalesce(variabel, false), 'A', HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning LGR_ID into v_id;
    return -v_id;
end $$;
