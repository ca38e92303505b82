#!/bin/bash
# Starts the online update server's stand-in: nginx (Debian's package) serving a folder at
# http://download.updates.example/ and https://download.updates.example/, the address that 001's
# Updater names. As settings of this machine, the host is mapped to 127.0.0.1 in /etc/hosts and
# the server's own certificate is added to the system's and Mono's trusted certificates.
# The folder (UPDATESERVER_ROOT, default $UPDATESERVER_DATA/www, seeded from www/ here) holds
# TelteVex/version.json and the setup it names (TelteVexSetup.exe, built from Setup.cs).
# Settings: UPDATESERVER_DATA (/var/tmp/teltevex-update), UPDATESERVER_ROOT. Needs root.
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
HOST=download.updates.example
DATA="${UPDATESERVER_DATA:-/var/tmp/teltevex-update}"
ROOT="${UPDATESERVER_ROOT:-$DATA/www}"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

command -v nginx > /dev/null || DEBIAN_FRONTEND=noninteractive apt-get install -y -qq nginx > /dev/null
mkdir -p "$DATA/logs"
[ -d "$ROOT" ] || cp -r "$HERE/www" "$ROOT"
[ -f "$ROOT/TelteVex/TelteVexSetup.exe" ] || mcs -nologo -r:System.Windows.Forms "$HERE/Setup.cs" -out:"$ROOT/TelteVex/TelteVexSetup.exe"

grep -q " $HOST\$" /etc/hosts || echo "127.0.0.1 $HOST" >> /etc/hosts
if [ ! -f "$DATA/server.crt" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=$HOST" -addext "subjectAltName=DNS:$HOST" \
    -keyout "$DATA/server.key" -out "$DATA/server.crt" 2> /dev/null
fi
if ! cmp -s "$DATA/server.crt" /usr/local/share/ca-certificates/teltevex-update.crt; then
  cp "$DATA/server.crt" /usr/local/share/ca-certificates/teltevex-update.crt
  update-ca-certificates > /dev/null 2>&1
  command -v cert-sync > /dev/null && cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi

cat > "$DATA/nginx.conf" <<CONF
pid $DATA/nginx.pid;
error_log $DATA/logs/error.log;
events {}
http {
  access_log $DATA/logs/access.log;
  types { application/json json; application/octet-stream exe; }
  server {
    listen 127.0.0.1:80;
    listen 127.0.0.1:443 ssl;
    server_name $HOST;
    ssl_certificate $DATA/server.crt;
    ssl_certificate_key $DATA/server.key;
    root $ROOT;
  }
}
CONF
if [ -f "$DATA/nginx.pid" ] && kill -0 "$(cat "$DATA/nginx.pid")" 2> /dev/null; then
  nginx -c "$DATA/nginx.conf" -p "$DATA" -s reload
else
  nginx -c "$DATA/nginx.conf" -p "$DATA"
fi
for i in $(seq 1 20); do listening 443 && break; sleep 0.5; done
echo "Update server stand-in on http(s)://$HOST/ (127.0.0.1), serving $ROOT"
