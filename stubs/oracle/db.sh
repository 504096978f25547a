#!/usr/bin/env bash
# Stand-in for the hospital's Oracle database server: MariaDB (Debian mariadb-server) run with
# --sql-mode=ORACLE, its own data folder under .run/oracle, on 127.0.0.1:3391. "start DATA.sql"
# makes a fresh database "hospital" with db/schema.sql, the Oracle built-ins of functions.sql and
# the given data, and the user the connection string in src/Web.config names. "stop" ends it.
set -euo pipefail
root=$(cd "$(dirname "$0")/../.." && pwd)
run=$root/.run/oracle
sql() { mariadb --no-defaults --socket="$run/sock" -u root "$@"; }
case "${1:-}" in
start)
  "$0" stop
  mkdir -p "$run"
  mariadb-install-db --no-defaults --datadir="$run/data" --user=root >"$run/install.log" 2>&1
  mariadbd --no-defaults --datadir="$run/data" --socket="$run/sock" --pid-file="$run/pid" \
    --port=3391 --bind-address=127.0.0.1 --user=root --sql-mode=ORACLE \
    --lower-case-table-names=0 >"$run/server.log" 2>&1 &
  for _ in $(seq 60); do sql -e 'SELECT 1' >/dev/null 2>&1 && break; sleep 0.5; done
  sql <<'SQL'
CREATE DATABASE hospital;
CREATE USER 'report'@'127.0.0.1' IDENTIFIED BY 'report';
GRANT ALL ON hospital.* TO 'report'@'127.0.0.1';
SQL
  cat "$root/db/schema.sql" "$root/stubs/oracle/functions.sql" "${2:-$root/stubs/oracle/sample-data.sql}" | sql hospital
  ;;
stop)
  if [ -f "$run/pid" ]; then
    pid=$(cat "$run/pid")
    kill "$pid" 2>/dev/null || true
    while kill -0 "$pid" 2>/dev/null; do sleep 0.2; done
  fi
  rm -rf "$run"
  ;;
*) echo "usage: $0 start [DATA.sql] | stop" >&2; exit 2 ;;
esac
