-- PRC_UPDATE_LEISTUNGSGRUPPE (PostgreSQL, for the SQL Server stand-in): 020 LeistungsgruppeDialog writes
-- the service group @id (its services are written again after PRC_CLEAR_LEISTUNGSGRUPPE). A short
-- name used by another group is error 26.
drop function if exists PRC_UPDATE_LEISTUNGSGRUPPE;
create function PRC_UPDATE_LEISTUNGSGRUPPE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    kurz varchar default null,
    name varchar default null,
    anzahl int default null,
    preis numeric default null,
    variabel boolean default false,
    unzip boolean default false,
    internet boolean default false) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    if exists (select 1 from ST_LEISTUNGSGRUPPE g where upper(g.LGR_KURZ) = upper(kurz) and g.LGR_ID <> id and coalesce(g.LGR_STATUS, 'A') <> 'D') then
        return HLP_ERROR(26, 'PRC_UPDATE_LEISTUNGSGRUPPE');
    end if;
    update ST_LEISTUNGSGRUPPE g set LGR_KURZ = kurz, LGR_NAME = name, LGR_ANZAHL = anzahl, LGR_PREIS = preis,
        LGR_VARIABEL = coalesce(variabel, false), LGR_UNZIP = coalesce(unzip, false), LGR_INTERNET = coalesce(internet, false),
        LGR_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), LGR_TIMESTAMP = localtimestamp
    where g.LGR_ID = id;
    update ST_LEISTUNGSGRUPPE_LEISTUNG x set LGL_LGR_KURZ = kurz where x.LGL_LGR_ID = id;
    return 0;
end $$;
