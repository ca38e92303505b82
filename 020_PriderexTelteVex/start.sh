#!/bin/bash
# Starts TelteVex (020, MainModule.Main) from its build folder: builds it, starts the SQL Server
# stand-in (PostgreSQL and the TDS listener), and runs the program under Mono with a German locale,
# under Xvfb when there is no display. While connect.ini's catalog does not exist yet, the program
# first runs once with CREATE=create.ini: it creates the database from Database.zip, enters the
# opening hours and the employee of create.ini, and ends; the start after it logs in.
# Its arguments (e.g. /AZURE) go to that start.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
BIN="$ROOT/020_PriderexTelteVex/src/bin/Debug"

dotnet build "$ROOT/020_PriderexTelteVex/src/PriderexTelteVex.vbproj" -nologo -v q -clp:ErrorsOnly
bash "$ROOT/stubs/SqlServer/start.sh"

# German dates need the de_DE locale; without it installed Mono also reads text files as ASCII.
if ! locale -a | grep -qix 'de_DE\.utf-\?8'; then
  [ -x /usr/sbin/locale-gen ] || apt-get install -y -qq locales > /dev/null
  sed -i 's/^# *\(de_DE\.UTF-8 UTF-8\)/\1/' /etc/locale.gen
  locale-gen > /dev/null
fi
export LANG=de_DE.UTF-8 MONO_IOMAP=all

run() {
  if [ -n "$DISPLAY" ]; then mono "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" mono "$@"; fi
}

cd "$BIN"
CATALOG="$(sed -n 's/^InitialCatalog=//p' connect.ini | tr -d '\r')"
if [ -z "$(psql -h 127.0.0.1 -p "${SQLSERVER_PGPORT:-5433}" -U postgres -d postgres -Atc \
           "select 1 from pg_database where lower(datname) = lower('$CATALOG')")" ]; then
  run Priderex.TelteVex.exe CREATE=create.ini
fi
run Priderex.TelteVex.exe "$@"
