#!/usr/bin/env bash
# ./start.sh [DATA.sql]: installs what this machine lacks, builds the page, starts the database
# stand-in (with DATA.sql, else the sample data), the mail stand-in and the host, and prints the
# report's URL. ./start.sh stop: stops them. Runtime files (data, mailbox, logs) go to .run/.
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD

stop() {
  [ -f .run/nginx.pid ] && nginx -p "$root/" -c "$root/stubs/host/nginx.conf" -s stop 2>/dev/null || true
  for p in host smtp; do
    [ -f .run/$p.pid ] && kill "$(cat .run/$p.pid)" 2>/dev/null || true
    rm -f .run/$p.pid
  done
  stubs/oracle/db.sh stop
}
if [ "${1:-}" = stop ]; then stop; exit 0; fi

missing=""
for p in curl mono-complete mono-fastcgi-server4 nginx mariadb-server python3-aiosmtpd; do
  dpkg-query -W -f '${Status}' "$p" 2>/dev/null | grep -q 'ok installed' || missing="$missing $p"
done
if [ -n "$missing" ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $missing
fi
if [ ! -f src/javascript/jquery.js ]; then
  npm install --no-save --no-package-lock --prefix .run/npm jquery@1.12.4
  cp .run/npm/node_modules/jquery/dist/jquery.js src/javascript/jquery.js
fi
dotnet build src/App.vbproj -nologo -v quiet

stop
mkdir -p .run/mail/cur .run/mail/new .run/mail/tmp
stubs/oracle/db.sh start "${1:-stubs/oracle/sample-data.sql}"
nohup /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox .run/mail >.run/smtp.log 2>&1 &
echo $! >.run/smtp.pid
(cd src && exec fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9091) >.run/host.log 2>&1 &
echo $! >.run/host.pid
nginx -p "$root/" -c "$root/stubs/host/nginx.conf"

url="http://127.0.0.1:8080/StockInHandReportView.aspx?ItCode=All&OuCode=All&Includezero=N&Uname=admin"
for _ in $(seq 120); do
  curl -sf -o /dev/null "$url" && { echo "Stock in hand report: $url"; exit 0; }
  sleep 1
done
echo "the host did not answer; see .run/host.log" >&2
exit 1
