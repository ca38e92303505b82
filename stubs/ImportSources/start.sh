#!/bin/bash
# Stand-ins for the databases that the side programs import from (README): the ATP and AOK
# databases as the catalogs ATP and AOK of the SQL Server stand-in, and the S3 database as the
# PostgreSQL database s3 behind the ODBC data source S3 (Debian's unixodbc and odbc-postgresql,
# a system DSN in /etc/odbc.ini). Each start resets them to the sample rows of atp.sql, aok.sql
# and s3.sql. Settings as for stubs/SqlServer/start.sh (SQLSERVER_PGPORT, SQLSERVER_DATA).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
PGPORT="${SQLSERVER_PGPORT:-5433}"
bash "$HERE/../SqlServer/start.sh" > /dev/null
export PGOPTIONS="-c client_min_messages=warning"
sql() { psql -h 127.0.0.1 -p "$PGPORT" -U postgres -v ON_ERROR_STOP=1 -q "$@"; }
for db in atp aok s3; do
  name=$(sql -d postgres -tAc "select datname from pg_database where lower(datname) = '$db'")
  [ -n "$name" ] || { sql -d postgres -c "create database $db"; name=$db; }
  sql -d "$name" -f "$HERE/$db.sql"
done
odbcinst -u -s -l -n S3 > /dev/null 2>&1 || true
printf '[S3]\nDriver=PostgreSQL Unicode\nServername=127.0.0.1\nPort=%s\nDatabase=s3\nUsername=postgres\n' "$PGPORT" | odbcinst -i -s -l -r > /dev/null
echo "Import sources: catalogs ATP and AOK on the SQL Server stand-in, ODBC data source S3 (PostgreSQL database s3)"
