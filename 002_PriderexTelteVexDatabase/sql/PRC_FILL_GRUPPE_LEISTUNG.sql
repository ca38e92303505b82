-- PRC_FILL_GRUPPE_LEISTUNG (PostgreSQL, for the SQL Server stand-in): 020 GruppeDialog lists the
-- services of group @gru_id (ST_GRUPPE_LEISTUNG) in their order.
drop function if exists PRC_FILL_GRUPPE_LEISTUNG;
create function PRC_FILL_GRUPPE_LEISTUNG(
    ben_kurz varchar default null, anm_zeit varchar default null, gru_id int default null)
returns setof ST_GRUPPE_LEISTUNG
language sql stable as $$
    select * from ST_GRUPPE_LEISTUNG l where l.GRL_GRU_ID = gru_id order by l.GRL_FOLGE, l.GRL_ID
$$;
