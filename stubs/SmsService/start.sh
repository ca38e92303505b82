#!/bin/bash
# Starts the SMS service stand-in (stubs/SmsService) in the background and waits for its port.
# Needs the SQL Server stand-in (stubs/SqlServer/start.sh). Settings: SMSSERVICE_PORT (5019),
# SMSSERVICE_DB (connection string, default that of App.config: catalog SMSDB on 127.0.0.1,1433).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
PORT="${SMSSERVICE_PORT:-5019}"
LOG="${SMSSERVICE_LOG:-/var/tmp/teltevex-sms/service.log}"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
mkdir -p "$(dirname "$LOG")"
EXE="$HERE/bin/Debug/SmsService.exe"
if [ ! -f "$EXE" ] || [ -n "$(find "$HERE" -maxdepth 1 \( -name '*.cs' -o -name '*.sql' -o -name '*.csproj' \) -newer "$EXE")" ]; then
  dotnet build "$HERE/SmsService.csproj" -nologo -v q > /dev/null
fi
if ! listening "$PORT"; then
  nohup mono "$EXE" --port "$PORT" ${SMSSERVICE_DB:+--db "$SMSSERVICE_DB"} > "$LOG" 2>&1 < /dev/null &
  for i in $(seq 1 60); do listening "$PORT" && break; sleep 0.5; done
  listening "$PORT" || { echo "SMS service stand-in did not start, see $LOG" >&2; exit 1; }
fi
echo "SMS service stand-in on http://127.0.0.1:$PORT/"
