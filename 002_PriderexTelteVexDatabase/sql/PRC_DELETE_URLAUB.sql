-- PRC_DELETE_URLAUB (PostgreSQL, for the SQL Server stand-in): 002 DbUrlaub (020 MitarbeiterDialog,
-- UrlaubTimeLineForm) removes the leave @ter_id (TER_DELETED = 1). With @beginn/@ende only those days
-- go: the days before @beginn stay in the appointment, the days after @ende become a new one. The
-- employee's free slots of the freed days are rebuilt.
drop function if exists PRC_DELETE_URLAUB;
create function PRC_DELETE_URLAUB(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    ter_id int default null,
    beginn timestamp default null,
    ende timestamp default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    t ST_TERMIN%rowtype;
    v_von timestamp;
    v_bis timestamp;
begin
    select * into t from ST_TERMIN x where x.TER_ID = ter_id and x.TER_TYP = 6 and coalesce(x.TER_DELETED, 0) <> 1;
    if t.TER_ID is null then
        return 0;
    end if;
    v_von := greatest(date_trunc('day', coalesce(beginn, t.TER_BEGINN)), t.TER_BEGINN);
    v_bis := least(date_trunc('day', coalesce(ende, t.TER_ENDE - interval '1 day')) + interval '1 day', t.TER_ENDE);
    if v_von <= t.TER_BEGINN and v_bis >= t.TER_ENDE then
        update ST_TERMIN x set TER_DELETED = 1, TER_TIMESTAMP = localtimestamp where x.TER_ID = ter_id;
    else
        if v_bis < t.TER_ENDE then
            perform PRC_INSERT_URLAUB(ben_kurz => ben_kurz, anm_zeit => anm_zeit, mit_id => t.TER_MIT_ID, von => v_bis,
                                      bis => t.TER_ENDE - interval '1 day', text => t.TER_TEXT);
        end if;
        if v_von > t.TER_BEGINN then
            update ST_TERMIN x set TER_ENDE = v_von, TER_DAUER = (extract(epoch from v_von - x.TER_BEGINN) / 60)::int,
                TER_TIMESTAMP = localtimestamp where x.TER_ID = ter_id;
        else
            update ST_TERMIN x set TER_DELETED = 1, TER_TIMESTAMP = localtimestamp where x.TER_ID = ter_id;
        end if;
    end if;
    perform HLP_URLAUB_TAGE(t.TER_MIT_ID, v_von, v_bis - interval '1 day');
    return 0;
end $$;
