#!/usr/bin/env bash
# Starts the local PostgreSQL that the OleDb stand-in opens for the program's SQL Server
# connections (Debian's postgresql package; as root the server runs as the postgres user), on
# 127.0.0.1 at a port that is not PostgreSQL's default, makes the database, and prints the setting
# line for it:   eval "$(bash stubs/OleDb/start-db.sh)"
#   CALIBER_PGPORT (55432), CALIBER_PGDB (caliber), CALIBER_PGDATA (/tmp/caliber-pgdata) choose;
#   "start-db.sh stop" stops it.
set -euo pipefail
port="${CALIBER_PGPORT:-55432}"
db="${CALIBER_PGDB:-caliber}"
data="${CALIBER_PGDATA:-/tmp/caliber-pgdata}"
bin="$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V | tail -n 1)"
if [ -z "$bin" ]; then
  echo "PostgreSQL is not installed: apt-get install -y postgresql" >&2; exit 1
fi
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
if [ "${1:-}" = stop ]; then
  as_pg "$bin/pg_ctl" -D "$data" -m fast stop >&2 || true; exit 0
fi
if [ ! -f "$data/PG_VERSION" ]; then
  mkdir -p "$data"
  [ "$(id -u)" = 0 ] && chown postgres:postgres "$data"
  chmod 700 "$data"
  as_pg "$bin/initdb" -D "$data" -U postgres -A trust -E UTF8 --locale=C.UTF-8 >&2
fi
if ! as_pg "$bin/pg_ctl" -D "$data" status >/dev/null 2>&1; then
  as_pg "$bin/pg_ctl" -D "$data" -l "$data/server.log" -w -t 60 \
    -o "-c listen_addresses=127.0.0.1 -p $port -k $data" start >&2
fi
if [ "$(as_pg "$bin/psql" -h 127.0.0.1 -p "$port" -U postgres -tAc "SELECT 1 FROM pg_database WHERE datname = '$db'")" != 1 ]; then
  as_pg "$bin/createdb" -h 127.0.0.1 -p "$port" -U postgres "$db" >&2
fi
echo "export CALIBER_PGSQL='Host=127.0.0.1;Port=$port;Username=postgres;Database=$db'"
