-- PRC_DELETE (PostgreSQL, for the SQL Server stand-in): the shared delete of the 020 dialogs (users,
-- prescriptions, services, rooms, devices, groups, categories, tariffs, reports, ...), 002 DbAuftrag
-- and DbSerie and 014's Xml classes. @tablename and @prefix name the table and its column prefix;
-- the row <prefix>_ID = @id is marked deleted: <prefix>_DELETED = 1 where the table has that column
-- (appointments), else <prefix>_STATUS = 'D'; a table with neither loses the row.
drop function if exists PRC_DELETE;
create function PRC_DELETE(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    tablename varchar default null,
    prefix varchar default null,
    id int default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_table text := lower(tablename);
    v_prefix text := lower(prefix);
begin
    if not exists (select 1 from information_schema.columns c where c.table_schema = current_schema()
                   and c.table_name = v_table and c.column_name = v_prefix || '_id') then
        raise exception 'PRC_DELETE: % has no column %_ID', tablename, prefix;
    end if;
    if exists (select 1 from information_schema.columns c where c.table_schema = current_schema()
               and c.table_name = v_table and c.column_name = v_prefix || '_deleted') then
        execute format('update %I set %I = 1 where %I = $1', v_table, v_prefix || '_deleted', v_prefix || '_id') using id;
    elsif exists (select 1 from information_schema.columns c where c.table_schema = current_schema()
                  and c.table_name = v_table and c.column_name = v_prefix || '_status') then
        execute format('update %I set %I = ''D'' where %I = $1', v_table, v_prefix || '_status', v_prefix || '_id') using id;
    else
        execute format('delete from %I where %I = $1', v_table, v_prefix || '_id') using id;
    end if;
    return 0;
end $$;
