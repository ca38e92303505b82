-- Tabelle ST_MANDANT (PostgreSQL, for the SQL Server stand-in in stubs/SqlServer).
-- The part before the table runs only as the ST_VERSION step "Delete" (DbCommand.ExecuteScriptHeader):
-- it drops the table and marks its "Create" step unfinished, so the next pass builds it again.
drop table if exists ST_MANDANT;
update ST_VERSION set VER_ERLEDIGT = 0 where VER_AKTION = 'Create' and VER_DATEI = 'ST_MANDANT';

create table if not exists ST_MANDANT (
    MAN_ID serial primary key,
    MAN_KURZ varchar(255),
    MAN_NAME varchar(255),
    MAN_IK varchar(255),
    MAN_ORDNER varchar(255),
    MAN_STATUS varchar(20),
    MAN_ANM_ID int,
    MAN_TIMESTAMP timestamp(3) default localtimestamp
);

-- The first client; DbConnection.GetLogin sets MandantKey 1.
insert into ST_MANDANT (MAN_ID, MAN_KURZ, MAN_NAME, MAN_IK, MAN_ORDNER, MAN_STATUS, MAN_TIMESTAMP) values
    (1, 'PRAXIS', 'Praxis', '', '', 'A', localtimestamp)
on conflict do nothing;
select setval(pg_get_serial_sequence('st_mandant', 'man_id'), (select max(MAN_ID) from ST_MANDANT));
