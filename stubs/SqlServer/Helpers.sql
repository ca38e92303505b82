-- Stand-in for SQL Server (stubs/SqlServer): PostgreSQL helpers for the T-SQL built-ins the
-- project's SQL uses. The listener runs this in each database the first time it connects to it.
create schema if not exists sys;

-- SQL Server keeps a datetime on its step of 1/300 s, so a value read back and handed on as a parameter is
-- the one stored: tsql_datetime gives the value on that step, to the millisecond (as the listener sends
-- it and reads a parameter back).
create or replace function tsql_datetime(timestamp) returns timestamp(3) language sql immutable strict as
$$ select (date_trunc('second', $1) + round(extract(epoch from $1 - date_trunc('second', $1)) * 300) * interval '1 second' / 300)::timestamp(3) $$;
create or replace function getdate() returns timestamp(3) language sql volatile as $$ select tsql_datetime(clock_timestamp()::timestamp) $$;
create or replace function getutcdate() returns timestamp(3) language sql volatile as $$ select tsql_datetime((clock_timestamp() at time zone 'utc')::timestamp) $$;
create or replace function newid() returns uuid language sql volatile as $$ select gen_random_uuid() $$;
create or replace function len(text) returns int language sql immutable as $$ select length(rtrim($1)) $$;
create or replace function charindex(text, text) returns int language sql immutable as $$ select strpos($2, $1) $$;
create or replace function charindex(text, text, int) returns int language sql immutable as
$$ select case when strpos(substr($2, greatest($3, 1)), $1) = 0 then 0 else strpos(substr($2, greatest($3, 1)), $1) + greatest($3, 1) - 1 end $$;
create or replace function year(timestamp) returns int language sql immutable as $$ select extract(year from $1)::int $$;
create or replace function month(timestamp) returns int language sql immutable as $$ select extract(month from $1)::int $$;
create or replace function day(timestamp) returns int language sql immutable as $$ select extract(day from $1)::int $$;
create or replace function isnumeric(text) returns int language sql immutable as $$ select case when $1 ~ '^\s*[-+]?[0-9]*\.?[0-9]+([eE][-+]?[0-9]+)?\s*$' then 1 else 0 end $$;
create or replace function db_name() returns text language sql stable as $$ select current_database()::text $$;
create or replace function host_name() returns text language sql stable as $$ select nullif(current_setting('tsql.host_name', true), '') $$;
create or replace function db_id(text) returns int language sql stable as $$ select oid::int from pg_database where lower(datname) = lower($1) $$;
create or replace function serverproperty(text) returns text language sql stable as
$$ select case lower($1) when 'productversion' then '15.0.2000.5' when 'edition' then 'Express Edition'
   when 'engineedition' then '4' when 'servername' then 'TELTEVEX' when 'collation' then 'SQL_Latin1_General_CP1_CI_AS' end $$;
-- SCOPE_IDENTITY() after an INSERT into the table: its own identity column's last value in this session
create or replace function tsql_identity(text) returns bigint language sql volatile as $$
  select currval(pg_get_serial_sequence($1, a.attname)) from pg_attribute a
  where a.attrelid = $1::regclass and a.attnum > 0 and not a.attisdropped and pg_get_serial_sequence($1, a.attname) is not null limit 1 $$;
create or replace function tsql_trancount() returns int language sql stable as $$ select case when txid_current_if_assigned() is null then 0 else 1 end $$;
create or replace function tsql_datefirst() returns int language sql stable as $$ select coalesce(nullif(current_setting('tsql.datefirst', true), ''), '7')::int $$;

create or replace function dateadd(text, float8, timestamp) returns timestamp language sql immutable as $$
  select case lower($1)
    when 'year' then $3 + make_interval(years => trunc($2)::int) when 'yy' then $3 + make_interval(years => trunc($2)::int) when 'yyyy' then $3 + make_interval(years => trunc($2)::int)
    when 'quarter' then $3 + make_interval(months => 3 * trunc($2)::int) when 'qq' then $3 + make_interval(months => 3 * trunc($2)::int) when 'q' then $3 + make_interval(months => 3 * trunc($2)::int)
    when 'month' then $3 + make_interval(months => trunc($2)::int) when 'mm' then $3 + make_interval(months => trunc($2)::int) when 'm' then $3 + make_interval(months => trunc($2)::int)
    when 'week' then $3 + make_interval(days => 7 * trunc($2)::int) when 'wk' then $3 + make_interval(days => 7 * trunc($2)::int) when 'ww' then $3 + make_interval(days => 7 * trunc($2)::int)
    when 'hour' then $3 + make_interval(hours => trunc($2)::int) when 'hh' then $3 + make_interval(hours => trunc($2)::int)
    when 'minute' then $3 + make_interval(mins => trunc($2)::int) when 'mi' then $3 + make_interval(mins => trunc($2)::int) when 'n' then $3 + make_interval(mins => trunc($2)::int)
    when 'second' then $3 + make_interval(secs => trunc($2)) when 'ss' then $3 + make_interval(secs => trunc($2)) when 's' then $3 + make_interval(secs => trunc($2))
    when 'millisecond' then $3 + make_interval(secs => trunc($2) / 1000.0) when 'ms' then $3 + make_interval(secs => trunc($2) / 1000.0)
    else $3 + make_interval(days => trunc($2)::int) end $$;

create or replace function datepart(text, timestamp) returns int language sql stable as $$
  select case lower($1)
    when 'year' then extract(year from $2) when 'yy' then extract(year from $2) when 'yyyy' then extract(year from $2)
    when 'quarter' then extract(quarter from $2) when 'qq' then extract(quarter from $2) when 'q' then extract(quarter from $2)
    when 'month' then extract(month from $2) when 'mm' then extract(month from $2) when 'm' then extract(month from $2)
    when 'dayofyear' then extract(doy from $2) when 'dy' then extract(doy from $2) when 'y' then extract(doy from $2)
    when 'day' then extract(day from $2) when 'dd' then extract(day from $2) when 'd' then extract(day from $2)
    when 'weekday' then (extract(isodow from $2)::int - tsql_datefirst() + 7) % 7 + 1
    when 'dw' then (extract(isodow from $2)::int - tsql_datefirst() + 7) % 7 + 1
    when 'w' then (extract(isodow from $2)::int - tsql_datefirst() + 7) % 7 + 1
    when 'week' then (extract(doy from $2)::int + (extract(isodow from date_trunc('year', $2))::int - tsql_datefirst() + 7) % 7 - 1) / 7 + 1
    when 'wk' then (extract(doy from $2)::int + (extract(isodow from date_trunc('year', $2))::int - tsql_datefirst() + 7) % 7 - 1) / 7 + 1
    when 'ww' then (extract(doy from $2)::int + (extract(isodow from date_trunc('year', $2))::int - tsql_datefirst() + 7) % 7 - 1) / 7 + 1
    when 'iso_week' then extract(week from $2) when 'isowk' then extract(week from $2) when 'isoww' then extract(week from $2)
    when 'hour' then extract(hour from $2) when 'hh' then extract(hour from $2)
    when 'minute' then extract(minute from $2) when 'mi' then extract(minute from $2) when 'n' then extract(minute from $2)
    when 'second' then trunc(extract(second from $2)) when 'ss' then trunc(extract(second from $2)) when 's' then trunc(extract(second from $2))
    when 'millisecond' then trunc(extract(milliseconds from $2))::int % 1000 when 'ms' then trunc(extract(milliseconds from $2))::int % 1000
  end::int $$;

create or replace function datediff(text, timestamp, timestamp) returns int language sql immutable as $$
  select case
    when lower($1) in ('year', 'yy', 'yyyy') then extract(year from $3) - extract(year from $2)
    when lower($1) in ('quarter', 'qq', 'q') then (extract(year from $3) * 4 + extract(quarter from $3)) - (extract(year from $2) * 4 + extract(quarter from $2))
    when lower($1) in ('month', 'mm', 'm') then (extract(year from $3) * 12 + extract(month from $3)) - (extract(year from $2) * 12 + extract(month from $2))
    when lower($1) in ('week', 'wk', 'ww') then floor(($3::date - date '1900-01-07') / 7.0) - floor(($2::date - date '1900-01-07') / 7.0)
    when lower($1) in ('hour', 'hh') then (extract(epoch from date_trunc('hour', $3)) - extract(epoch from date_trunc('hour', $2))) / 3600
    when lower($1) in ('minute', 'mi', 'n') then (extract(epoch from date_trunc('minute', $3)) - extract(epoch from date_trunc('minute', $2))) / 60
    when lower($1) in ('second', 'ss', 's') then extract(epoch from date_trunc('second', $3)) - extract(epoch from date_trunc('second', $2))
    when lower($1) in ('millisecond', 'ms') then round((extract(epoch from $3) - extract(epoch from $2)) * 1000)
    else $3::date - $2::date end::int $$;

-- a number as a date counts days from 1900-01-01: DATEDIFF(DAY, 0, x), CONVERT(datetime, <int>)
create or replace function tsql_daytots(int) returns timestamp language sql immutable as $$ select timestamp '1900-01-01' + make_interval(days => $1) $$;
create or replace function datediff(text, int, timestamp) returns int language sql immutable as $$ select datediff($1, tsql_daytots($2), $3) $$;
do $$ begin
  if not exists (select 1 from pg_cast where castsource = 'int4'::regtype and casttarget = 'timestamp'::regtype) then
    create cast (int as timestamp) with function tsql_daytots(int);
  end if;
end $$;

create or replace function datename(text, timestamp) returns text language sql stable as $$
  select case when lower($1) in ('weekday', 'dw', 'w') then trim(to_char($2, 'Day'))
              when lower($1) in ('month', 'mm', 'm') then trim(to_char($2, 'Month'))
              else datepart($1, $2)::text end $$;

-- CONVERT(varchar, x, style) and CONVERT(datetime, text, style)
create or replace function tsql_tochar(timestamp, int) returns text language sql immutable as $$
  select case $2
    when 101 then to_char($1, 'MM/DD/YYYY') when 103 then to_char($1, 'DD/MM/YYYY') when 104 then to_char($1, 'DD.MM.YYYY')
    when 4 then to_char($1, 'DD.MM.YY') when 1 then to_char($1, 'MM/DD/YY') when 3 then to_char($1, 'DD/MM/YY')
    when 108 then to_char($1, 'HH24:MI:SS') when 8 then to_char($1, 'HH24:MI:SS') when 112 then to_char($1, 'YYYYMMDD')
    when 23 then to_char($1, 'YYYY-MM-DD') when 120 then to_char($1, 'YYYY-MM-DD HH24:MI:SS') when 20 then to_char($1, 'YYYY-MM-DD HH24:MI:SS')
    when 121 then to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS') when 21 then to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS')
    when 126 then to_char($1, 'YYYY-MM-DD"T"HH24:MI:SS.MS') when 114 then to_char($1, 'HH24:MI:SS:MS')
    else to_char($1, 'Mon DD YYYY HH12:MIAM') end $$;
create or replace function tsql_tochar(numeric, int) returns text language sql immutable as $$ select $1::text $$;
create or replace function tsql_tochar(text, int) returns text language sql immutable as $$ select $1 $$;
create or replace function tsql_todate(text, int) returns timestamp language sql immutable as $$
  select case $2 when 104 then to_timestamp($1, 'DD.MM.YYYY HH24:MI:SS')::timestamp when 103 then to_timestamp($1, 'DD/MM/YYYY HH24:MI:SS')::timestamp
    when 101 then to_timestamp($1, 'MM/DD/YYYY HH24:MI:SS')::timestamp when 112 then to_timestamp($1, 'YYYYMMDD')::timestamp
    when 108 then ('1900-01-01 ' || $1)::timestamp else $1::timestamp end $$;

-- "+" on text, and datetime + days
create or replace function tsql_textplus(text, text) returns text language sql immutable as $$ select $1 || $2 $$;
create or replace function tsql_tsplus(timestamp, float8) returns timestamp language sql immutable as $$ select $1 + $2 * interval '1 day' $$;
create or replace function tsql_tsminus(timestamp, float8) returns timestamp language sql immutable as $$ select $1 - $2 * interval '1 day' $$;
do $$ begin
  if not exists (select 1 from pg_operator where oprname = '+' and oprleft = 'text'::regtype and oprright = 'text'::regtype) then
    create operator + (leftarg = text, rightarg = text, function = tsql_textplus);
  end if;
  if not exists (select 1 from pg_operator where oprname = '+' and oprleft = 'timestamp'::regtype and oprright = 'float8'::regtype) then
    create operator + (leftarg = timestamp, rightarg = float8, function = tsql_tsplus);
    create operator - (leftarg = timestamp, rightarg = float8, function = tsql_tsminus);
  end if;
end $$;
-- a number compared with text converts the text, '' to 0 (020 MitarbeiterDialog: TER_PAT_ID > '')
create or replace function tsql_inttextgt(int, text) returns boolean language sql immutable as $$ select $1 > coalesce(nullif(trim($2), ''), '0')::int $$;
do $$ begin
  if not exists (select 1 from pg_operator where oprname = '>' and oprleft = 'int4'::regtype and oprright = 'text'::regtype) then
    create operator > (leftarg = int, rightarg = text, function = tsql_inttextgt);
  end if;
end $$;
-- text compares as in SQL Server's default collation: case-insensitive, accent-sensitive (the
-- listener puts public before pg_catalog, so these take the place of PostgreSQL's own)
create or replace function tsql_texteq(text, text) returns boolean language sql immutable as $$ select lower($1) operator(pg_catalog.=) lower($2) $$;
create or replace function tsql_textne(text, text) returns boolean language sql immutable as $$ select lower($1) operator(pg_catalog.<>) lower($2) $$;
do $$ begin
  if not exists (select 1 from pg_operator where oprname = '=' and oprleft = 'text'::regtype and oprnamespace = 'public'::regnamespace) then
    create operator public.= (leftarg = text, rightarg = text, function = tsql_texteq, restrict = eqsel, join = eqjoinsel);
    create operator public.<> (leftarg = text, rightarg = text, function = tsql_textne, restrict = neqsel, join = neqjoinsel);
    create operator public.~~ (leftarg = text, rightarg = text, function = pg_catalog.texticlike, restrict = iclikesel, join = iclikejoinsel);
    create operator public.!~~ (leftarg = text, rightarg = text, function = pg_catalog.texticnlike, restrict = icnlikesel, join = icnlikejoinsel);
  end if;
end $$;
-- bit columns are boolean: 1 and 0 compare and assign as in T-SQL
update pg_cast set castcontext = 'i' where castsource = 'int4'::regtype and casttarget = 'bool'::regtype and castcontext <> 'i';

-- server-level views (master and every catalog)
create or replace view sysdatabases as
  select datname::text as name, oid::int as dbid, 1 as sid, 0 as mode, 0 as status, 0 as status2,
         now()::timestamp(3) as crdate, 150 as cmptlevel, ''::text as filename, 15 as version
  from pg_database where datname not in ('template0', 'template1', 'postgres');
create or replace view sys.databases as
  select datname::text as name, oid::int as database_id, now()::timestamp(3) as create_date, 150 as compatibility_level,
         0 as state, 'ONLINE'::text as state_desc, 0 as user_access, 'MULTI_USER'::text as user_access_desc
  from pg_database where datname not in ('template0', 'template1', 'postgres');
create or replace view tsql_tables as
  select table_catalog::text, case table_schema when 'public' then 'dbo' else table_schema::text end as table_schema,
         upper(table_name) as table_name, table_type::text from information_schema.tables;
create or replace view sysservers as
  select 0 as srvid, 'TELTEVEX'::text as srvname, 'SQLOLEDB'::text as providername, 'TELTEVEX'::text as datasource,
         to_timestamp((select system_identifier >> 32 from pg_control_system()))::timestamp(3) as schemadate;
create or replace view sys.database_scoped_configurations as
  select 1 as configuration_id, 'TSQL_SCALAR_UDF_INLINING'::text as name, false as value;
-- catalog views that 009's AOK import and 023's Helpers.Database ask (their names compare as text does,
-- without regard to case)
create or replace view sys.tables as
  select c.oid::int as object_id, c.relname::text as name from pg_class c
  where c.relkind in ('r', 'p') and c.relnamespace not in ('pg_catalog'::regnamespace, 'information_schema'::regnamespace);
create or replace view sys.columns as
  select a.attrelid::int as object_id, a.attname::text as name from pg_attribute a where a.attnum > 0 and not a.attisdropped;
create or replace view sys.triggers as
  select t.oid::int as object_id, t.tgname::text as name, t.tgrelid::int as parent_id, t.tgenabled = 'D' as is_disabled
  from pg_trigger t where not t.tgisinternal and t.tgname <> 'tsql_datetime';
-- procedures are functions here (README)
create or replace view sys.objects as
  select p.oid::int as object_id, p.proname::text as name, 'P'::char(2) as type from pg_proc p
  where p.prorettype <> 'trigger'::regtype and p.pronamespace not in ('pg_catalog'::regnamespace, 'information_schema'::regnamespace);
-- Every timestamp(3) column (datetime) keeps its values on that step: a row trigger rounds them, for each
-- table made or altered (event trigger) and for those that were there before.
create or replace function tsql_datetime_row() returns trigger language plpgsql as $$
declare r jsonb := to_jsonb(new); c text; s jsonb := '{}';
begin
  foreach c in array tg_argv loop s := s || jsonb_build_object(c, tsql_datetime((r->>c)::timestamp)); end loop;
  return jsonb_populate_record(new, s);
end $$;
-- named to fire after the scripts' own BEFORE triggers (PostgreSQL fires them by name)
create or replace function tsql_datetime_table(t regclass) returns void language plpgsql as $$
declare cols text := (select string_agg(quote_literal(attname), ', ') from pg_attribute
  where attrelid = t and attnum > 0 and not attisdropped and atttypid = 'timestamp'::regtype and atttypmod = 3);
begin
  if cols is null then execute format('drop trigger if exists tsql_datetime on %s', t);
  else execute format('create or replace trigger tsql_datetime before insert or update on %s for each row execute function tsql_datetime_row(%s)', t, cols);
  end if;
end $$;
create or replace function tsql_datetime_tables() returns event_trigger language plpgsql as $$
begin
  perform tsql_datetime_table(objid) from pg_event_trigger_ddl_commands() where object_type = 'table';
end $$;
do $$ begin
  if not exists (select from pg_event_trigger where evtname = 'tsql_datetime') then
    create event trigger tsql_datetime on ddl_command_end when tag in ('CREATE TABLE', 'ALTER TABLE') execute function tsql_datetime_tables();
  end if;
end $$;
select tsql_datetime_table(c.oid) from pg_class c where c.relkind = 'r' and c.relpersistence <> 't'
  and exists (select from pg_attribute a where a.attrelid = c.oid and a.atttypid = 'timestamp'::regtype and a.atttypmod = 3 and not a.attisdropped)
  and not exists (select from pg_trigger g where g.tgrelid = c.oid and g.tgname = 'tsql_datetime');
