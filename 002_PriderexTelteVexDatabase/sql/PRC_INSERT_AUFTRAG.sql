-- PRC_INSERT_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog and 014 XmlAuftrag
-- insert an active prescription of the client whose IK is @ik (else the first client) and return its
-- id negated; a number the client already has is error 34. Without a number (entered while the
-- interface was off) AUF_NUMMER is empty, not null: DbAuftrag builds its import key from it. @ausserorts and @kilometer have no
-- column. Without @typ the prescription is KASSE (1). The services follow through PRC_INSERT_AUFTRAG_LEISTUNG.
drop function if exists PRC_INSERT_AUFTRAG;
create function PRC_INSERT_AUFTRAG(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ik varchar default null,
    nummer varchar default null,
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
    blanko_extern int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
    v_man_id int := coalesce(HLP_MANDANT_IK(ik), (select min(m.MAN_ID) from ST_MANDANT m));
begin
    if coalesce(nummer, '') <> '' and exists (select 1 from ST_AUFTRAG a where a.AUF_MAN_ID = v_man_id and a.AUF_NUMMER = nummer
                                               and coalesce(a.AUF_STATUS, 'A') <> 'D') then
        return HLP_ERROR(34, 'PRC_INSERT_AUFTRAG');
    end if;
    insert into ST_AUFTRAG (AUF_MAN_ID, AUF_NUMMER, AUF_TEXT, AUF_TYP, AUF_PAT_ID, AUF_DATUM, AUF_BEGINN, AUF_ANZAHL, AUF_BISHER,
        AUF_OFFEN, AUF_HAUSBESUCH, AUF_TAR_ID, AUF_STATUS, AUF_BLANKO, AUF_BLANKO_EXTERN, AUF_BLANKO_GELB, AUF_BLANKO_ROT,
        AUF_DRINGLICH, AUF_ENTLASS, AUF_EXTERN, AUF_FREQUENZART, AUF_FREQUENZVON, AUF_FREQUENZBIS, AUF_VORANSCHLAG, AUF_WEGEZEIT,
        AUF_ZUZAHLUNG, AUF_ZUZ_BETRAG, AUF_ZUZ_STATUS, AUF_ANM_ID, AUF_TIMESTAMP)
    values (v_man_id, coalesce(nummer, ''), text, coalesce(typ, 1), pat_id, datum, beginn, anzahl, coalesce(bisher, 0),
        greatest(coalesce(anzahl, 0) - coalesce(bisher, 0), 0), coalesce(hausbesuch, false), tar_id, 'A', coalesce(blanko, false),
        coalesce(blanko_extern, 0) <> 0, blanko_gelb, blanko_rot,
        coalesce(dringlich, false), coalesce(entlass, false), extern, frequenzart, frequenzvon, frequenzbis, voranschlag, wegezeit,
        zuzahlung, zuz_betrag, zuz_status, HLP_ANMELDUNG(ben_kurz, anm_zeit), localtimestamp)
    returning AUF_ID into v_id;
    perform HLP_AUFTRAG_PATIENT(v_id);
    return -v_id;
end $$;
