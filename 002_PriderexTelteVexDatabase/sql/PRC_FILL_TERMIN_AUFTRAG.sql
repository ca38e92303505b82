-- PRC_FILL_TERMIN_AUFTRAG (PostgreSQL, for the SQL Server stand-in): 020 AuftragDialog and 014
-- XmlAuftrag list the appointments of prescription @auf_id (also as a group participant,
-- ST_TERMIN_GRUPPE), the deleted ones too with @deleted, with status @status when given.
drop function if exists PRC_FILL_TERMIN_AUFTRAG;
create function PRC_FILL_TERMIN_AUFTRAG(
    ben_kurz varchar default null, anm_zeit varchar default null, deleted boolean default null,
    auf_id int default null, status varchar default null)
returns setof ST_TERMIN
language sql stable as $$
    select * from ST_TERMIN t
    where (t.TER_AUF_ID = auf_id
           or t.TER_ID in (select g.TER_ID from ST_TERMIN_GRUPPE g
                           where g.TER_AUF_ID = auf_id and coalesce(g.TER_DELETED, 0) <> 1))
      and (coalesce(deleted, false) or coalesce(t.TER_DELETED, 0) <> 1)
      and (nullif(status, '') is null or t.TER_STATUS = status)
    order by t.TER_BEGINN, t.TER_ID
$$;
