-- PRC_UPDATE_PATIENT_VALNOTIA (PostgreSQL, for the SQL Server stand-in): 020 PatientValnotiaDialog writes
-- the booking of the patient @pat_id (the row is made first if there is none).
drop function if exists PRC_UPDATE_PATIENT_VALNOTIA;
create function PRC_UPDATE_PATIENT_VALNOTIA(
    ben_kurz varchar default null, anm_zeit timestamp default null, pat_id int default null,
    vorname varchar default null, geburtsdatum timestamp default null, datum timestamp default null,
    kinder int default null, erwachsene int default null, zeitwunsch varchar default null, paket varchar default null,
    option_hs int default null, option_kl int default null, option_fu int default null,
    option_bo int default null, option_sh int default null, option_jb int default null,
    zeit_es varchar default null, zeit_hs varchar default null, zeit_kl varchar default null,
    zeit_fu varchar default null, zeit_bo varchar default null,
    essen_1 varchar default null, essen_2 varchar default null, essen_3 varchar default null, essen_4 varchar default null,
    essen_5 varchar default null, essen_6 varchar default null, essen_7 varchar default null, essen_8 varchar default null,
    essen_9 varchar default null, essen_10 varchar default null,
    preis numeric default null, text varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int := -PRC_INSERT_PATIENT_VALNOTIA(ben_kurz => ben_kurz, anm_zeit => anm_zeit, pat_id => pat_id);
begin
    update ST_PATIENT_VALNOTIA v set PJI_VORNAME = vorname, PJI_GEBURTSDATUM = geburtsdatum, PJI_DATUM = datum,
        PJI_KINDER = kinder, PJI_ERWACHSENE = erwachsene, PJI_ZEITWUNSCH = zeitwunsch, PJI_PAKET = paket,
        PJI_OPTION_HS = option_hs <> 0, PJI_OPTION_KL = option_kl <> 0, PJI_OPTION_FU = option_fu <> 0, PJI_OPTION_BO = option_bo,
        PJI_OPTION_SH = option_sh <> 0, PJI_OPTION_JB = option_jb <> 0,
        PJI_ZEIT_ES = zeit_es, PJI_ZEIT_HS = zeit_hs, PJI_ZEIT_KL = zeit_kl, PJI_ZEIT_FU = zeit_fu, PJI_ZEIT_BO = zeit_bo,
        PJI_ESSEN_1 = essen_1, PJI_ESSEN_2 = essen_2, PJI_ESSEN_3 = essen_3, PJI_ESSEN_4 = essen_4, PJI_ESSEN_5 = essen_5,
        PJI_ESSEN_6 = essen_6, PJI_ESSEN_7 = essen_7, PJI_ESSEN_8 = essen_8, PJI_ESSEN_9 = essen_9, PJI_ESSEN_10 = essen_10,
        PJI_PREIS = preis, PJI_TEXT = text
    where v.PJI_ID = v_id;
    return 0;
end $$;
