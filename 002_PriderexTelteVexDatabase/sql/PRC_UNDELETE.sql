-- PRC_UNDELETE (PostgreSQL, for the SQL Server stand-in): 020 PatientDialog and AuftragDialog reactivate
-- what PRC_DELETE deactivated: the row <prefix>_ID = @id of @tablename gets <prefix>_DELETED = 0 or
-- <prefix>_STATUS = 'A'.
drop function if exists PRC_UNDELETE;
create function PRC_UNDELETE(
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
    if exists (select 1 from information_schema.columns c where c.table_schema = current_schema()
               and c.table_name = v_table and c.column_name = v_prefix || '_deleted') then
        execute format('update %I set %I = 0 where %I = $1', v_table, v_prefix || '_deleted', v_prefix || '_id') using id;
    elsif exists (select 1 from information_schema.columns c where c.table_schema = current_schema()
                  and c.table_name = v_table and c.column_name = v_prefix || '_status') then
        execute format('update %I set %I = ''A'' where %I = $1', v_table, v_prefix || '_status', v_prefix || '_id') using id;
    else
        raise exception 'PRC_UNDELETE: % cannot be restored', tablename;
    end if;
    return 0;
end $$;
