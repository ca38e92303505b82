-- PRC_FILL_QUALIFIKATION (PostgreSQL, for the SQL Server stand-in): 020 QualifikationGrid. The
-- qualifications, of the Berufsgruppe @ber_id when given, with the group's BER_KURZ/BER_NAME (and
-- the name again as Berufsgruppe, the grid's group column);
-- deleted ones (status D) only with @deleted.
drop function if exists PRC_FILL_QUALIFIKATION;
create function PRC_FILL_QUALIFIKATION(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    deleted boolean default false,
    ber_id int default null) returns setof refcursor
language plpgsql as $$
#variable_conflict use_variable
declare
    c refcursor;
begin
    open c for select q.*, b.BER_KURZ, b.BER_NAME, b.BER_NAME as Berufsgruppe
               from ST_QUALIFIKATION q left join ST_BERUFSGRUPPE b on b.BER_ID = q.QUA_BER_ID
               where (coalesce(deleted, false) or coalesce(q.QUA_STATUS, 'A') <> 'D')
                 and (coalesce(ber_id, 0) <= 0 or q.QUA_BER_ID = ber_id)
               order by q.QUA_KURZ, q.QUA_ID;
    return next c;
end $$;
