#!/bin/bash
# Starts the SMS gateway stand-in (stubs/SmsGateway) in the background and waits for its port.
# Settings: SMSGATEWAY_PORT (5010), SMSGATEWAY_FILE (/var/tmp/teltevex-sms/sent.txt).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
PORT="${SMSGATEWAY_PORT:-5010}"
FILE="${SMSGATEWAY_FILE:-/var/tmp/teltevex-sms/sent.txt}"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
mkdir -p "$(dirname "$FILE")"
EXE="$HERE/bin/Debug/SmsGateway.exe"
if [ ! -f "$EXE" ] || [ -n "$(find "$HERE" -maxdepth 1 \( -name '*.cs' -o -name '*.csproj' \) -newer "$EXE")" ]; then
  dotnet build "$HERE/SmsGateway.csproj" -nologo -v q > /dev/null
fi
if ! listening "$PORT"; then
  nohup mono "$EXE" --port "$PORT" --file "$FILE" > "$(dirname "$FILE")/gateway.log" 2>&1 < /dev/null &
  for i in $(seq 1 60); do listening "$PORT" && break; sleep 0.5; done
  listening "$PORT" || { echo "SMS gateway stand-in did not start" >&2; exit 1; }
fi
echo "SMS gateway stand-in on http://127.0.0.1:$PORT/ (messages in $FILE, and at /sent)"
