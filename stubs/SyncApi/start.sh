#!/bin/bash
# Starts the sync web API stand-in (stubs/SyncApi) in the background and waits for its port.
# Settings: SYNCAPI_PORT (5023), SYNCAPI_DATA (folder of JSON records to start with; default data/ here:
# the lookups, and one resource with its user, short name AM as the employee of 020's create.ini).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
PORT="${SYNCAPI_PORT:-5023}"
LOG="${SYNCAPI_LOG:-/var/tmp/teltevex-syncapi.log}"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
EXE="$HERE/bin/Debug/SyncApi.exe"
if [ ! -f "$EXE" ] || [ -n "$(find "$HERE" -maxdepth 1 \( -name '*.cs' -o -name '*.csproj' \) -newer "$EXE")" ]; then
  dotnet build "$HERE/SyncApi.csproj" -nologo -v q > /dev/null
fi
if ! listening "$PORT"; then
  nohup mono "$EXE" --port "$PORT" --data "${SYNCAPI_DATA:-$HERE/data}" > "$LOG" 2>&1 < /dev/null &
  for i in $(seq 1 60); do listening "$PORT" && break; sleep 0.5; done
  listening "$PORT" || { echo "Sync API stand-in did not start, see $LOG" >&2; exit 1; }
fi
echo "Sync API stand-in on http://127.0.0.1:$PORT/ (IdSrvBaseUrl http://127.0.0.1:$PORT/, ApiBaseUrl http://127.0.0.1:$PORT/api/v1/)"
