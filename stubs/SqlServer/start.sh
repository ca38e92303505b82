#!/bin/bash
# Starts the SQL Server stand-in: a local PostgreSQL (Debian's postgresql package) and the TDS
# listener (stubs/SqlServer), then waits until the listener accepts connections.
# Settings: SQLSERVER_PORT (1433), SQLSERVER_PGPORT (5433), SQLSERVER_DATA (/var/tmp/teltevex-sqlserver).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
PORT="${SQLSERVER_PORT:-1433}"
PGPORT="${SQLSERVER_PGPORT:-5433}"
DATA="${SQLSERVER_DATA:-/var/tmp/teltevex-sqlserver}"
PGBIN="$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)"

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

# PostgreSQL refuses to run as root: run it as the postgres user when we are root.
if [ "$(id -u)" = 0 ]; then
  as_pg() { su postgres -s /bin/sh -c "$*"; }
else
  as_pg() { sh -c "$*"; }
fi

mkdir -p "$DATA"
[ "$(id -u)" = 0 ] && chown postgres "$DATA"
if [ ! -f "$DATA/pg/PG_VERSION" ]; then
  as_pg "'$PGBIN/initdb' -D '$DATA/pg' -U postgres --auth=trust -E UTF8 --locale=C.UTF-8" > "$DATA/initdb.log"
fi
# The tests make catalogs of their own and keep connections to each: PostgreSQL gets room for 500
# connections.
if ! listening "$PGPORT"; then
  as_pg "'$PGBIN/pg_ctl' -D '$DATA/pg' -l '$DATA/postgresql.log' -w -o \"-p $PGPORT -k '$DATA' -c listen_addresses=127.0.0.1 -c max_connections=500\" start" > /dev/null
fi

EXE="$HERE/bin/Debug/SqlServer.exe"
if [ ! -f "$EXE" ] || [ -n "$(find "$HERE" -maxdepth 1 \( -name '*.cs' -o -name 'Helpers.sql' -o -name '*.csproj' \) -newer "$EXE")" ]; then
  dotnet build "$HERE/SqlServer.csproj" -nologo -v q > "$DATA/build.log"
fi
if ! listening "$PORT"; then
  nohup mono "$EXE" --port "$PORT" --pg "Host=127.0.0.1;Port=$PGPORT;Username=postgres" \
    > "$DATA/listener.log" 2>&1 < /dev/null &
  echo $! > "$DATA/listener.pid"
  for i in $(seq 1 120); do
    listening "$PORT" && break
    sleep 0.5
  done
  listening "$PORT" || { echo "SQL Server stand-in did not start, see $DATA/listener.log" >&2; exit 1; }
fi
echo "SQL Server stand-in on 127.0.0.1,$PORT (PostgreSQL on 127.0.0.1:$PGPORT, data in $DATA)"
