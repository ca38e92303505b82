-- Stand-in for the SMS service's SQL Server database: the tables of 019's DataContext (Kunde,
-- Termin), in PostgreSQL's dialect for the SQL Server stand-in. Termin's rowversion Version is
-- eight bytes, most significant first, from a counter row (a sequence would change lastval(),
-- which SCOPE_IDENTITY() stands for).
create table if not exists kunde (
  autoid serial primary key,
  kundennummer varchar(50),
  standortid int not null,
  smsbenutzer varchar(100),
  smspasswort varchar(100),
  smskundennummer varchar(100),
  smseinzeltermin boolean not null default false,
  smsgruppentermin boolean not null default false,
  smsabsender varchar(50),
  smsinhalt text,
  smsvorlauf int);
create table if not exists termin_version (value bigint not null);
insert into termin_version select 0 where not exists (select 1 from termin_version);
create table if not exists termin (
  autoid serial primary key,
  standortid int not null,
  ter_id int not null,
  ter_typ int not null,
  ter_pat_id int not null,
  ter_guid uuid not null,
  ter_beginn timestamp(3) not null,
  mobil varchar(50),
  ter_sms int not null,
  sollzeit timestamp(3) not null,
  ter_smszeit timestamp(3),
  smsid int,
  text text,
  version bytea);
create or replace function termin_version() returns trigger language plpgsql as $$
declare v bigint;
begin
  update termin_version set value = value + 1 returning value into v;
  new.version := int8send(v);
  return new;
end $$;
drop trigger if exists termin_version on termin;
create trigger termin_version before insert or update on termin for each row execute function termin_version();
-- EF6 writes DateTime.Now in a query as SysDateTime().
create or replace function sysdatetime() returns timestamp(3) language sql volatile as $$ select clock_timestamp()::timestamp(3) $$;
