-- PRC_UPDATE_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog and 014 XmlAuftrag
-- write the prescription @id (status @status, default A) and recount it (PRC_RECALC_AUFTRAG).
-- Without @typ the prescription is KASSE (1). @ausserorts, @kilometer and 014's @termine have no column.
drop function if exists PRC_UPDATE_AUFTRAG;
create function PRC_UPDATE_AUFTRAG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    id int default null,
    typ int default null,
    pat_id int default null,
    datum timestamp default null,
    beginn timestamp default null,
    anzahl int default null,
    frequenzart varchar default null,
    frequenzvon int default null,
    frequenzbis int default null,
    hausbesuch boolean default false,
    wegezeit int default null,
    ausserorts boolean default false,
    kilometer int default null,
    text varchar default null,
    tar_id int default null,
    extern int default null,
    bisher int default null,
    dringlich boolean default false,
    entlass boolean default false,
    voranschlag numeric default null,
    zuzahlung numeric default null,
    zuz_status int default null,
    zuz_betrag numeric default null,
    blanko boolean default false,
    blanko_gelb int default null,
    blanko_rot int default null,
    blanko_extern int default null,
    status varchar default 'A',
    termine int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    update ST_AUFTRAG a set AUF_TEXT = text, AUF_TYP = coalesce(typ, 1), AUF_PAT_ID = pat_id, AUF_DATUM = datum, AUF_BEGINN = beginn,
        AUF_ANZAHL = anzahl, AUF_BISHER = coalesce(bisher, 0), AUF_HAUSBESUCH = coalesce(hausbesuch, false), AUF_TAR_ID = tar_id,
        AUF_STATUS = coalesce(nullif(status, ''), 'A'), AUF_BLANKO = coalesce(blanko, false),
        AUF_BLANKO_EXTERN = coalesce(blanko_extern, 0) <> 0, AUF_BLANKO_GELB = blanko_gelb, AUF_BLANKO_ROT = blanko_rot,
        AUF_DRINGLICH = coalesce(dringlich, false), AUF_ENTLASS = coalesce(entlass, false), AUF_EXTERN = extern,
        AUF_FREQUENZART = frequenzart, AUF_FREQUENZVON = frequenzvon, AUF_FREQUENZBIS = frequenzbis, AUF_VORANSCHLAG = voranschlag,
        AUF_WEGEZEIT = wegezeit, AUF_ZUZAHLUNG = zuzahlung, AUF_ZUZ_BETRAG = zuz_betrag, AUF_ZUZ_STATUS = zuz_status,
        AUF_ANM_ID = HLP_ANMELDUNG(ben_kurz, anm_zeit), AUF_TIMESTAMP = localtimestamp
    where a.AUF_ID = id;
    perform HLP_AUFTRAG_PATIENT(id);
    perform PRC_RECALC_AUFTRAG(anm_id => HLP_ANMELDUNG(ben_kurz, anm_zeit), id => id);
    return 0;
end $$;
