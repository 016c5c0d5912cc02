#!/usr/bin/env bash
# Starts the local PostgreSQL that stands in for the program's data host (stubs/OleDb/start-db.sh:
# 127.0.0.1 only, port CALIBER_PGPORT, default 55432, database CALIBER_PGDB, default caliber) and
# loads the data host's tables and procedures (db/schema.sql, then db/procedures/*.sql, one file for
# each group of ../shared/procs.groups); with "sample", the database is made anew from a template
# database that holds those (CALIBER_PGDB_template, loaded again whenever the files change) and then
# holds the sample data (db/sample-data.sql) alone, so no rows of an earlier run stay beside it.
# Prints the setting line:   eval "$(bash db/setup.sh sample)"
set -euo pipefail
# Each statement of the files is a transaction of its own (thousands a load): its commit goes on without waiting for the disk.
export PGOPTIONS="-c client_min_messages=warning -c check_function_bodies=off -c synchronous_commit=off"
here="$(cd "$(dirname "$0")" && pwd)"
line="$(bash "$here/../stubs/OleDb/start-db.sh")"
db="${CALIBER_PGDB:-caliber}"
psql_args=(-h 127.0.0.1 -p "${CALIBER_PGPORT:-55432}" -U postgres -q -v ON_ERROR_STOP=1)
bin="$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)"
shopt -s nullglob
files=("$here/schema.sql" "$here"/procedures/*.sql)
# psql runs as the caller (or as postgres for root): the files are handed over on stdin.
pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$bin/psql" "${psql_args[@]}" "$@"
  else "$bin/psql" "${psql_args[@]}" "$@"; fi; }
run_sql() { pg -d "$1" >&2; }
load() { for f in "${files[@]}"; do run_sql "$1" <"$f"; done
  { echo "DROP TABLE IF EXISTS DeclaredColumnNames; CREATE TABLE DeclaredColumnNames (Names text[]);"
    LC_ALL=C perl -0777 -n "$here/declared-names.pl" "$here/schema.sql" "$here"/procedures/*.sql; } | run_sql "$1"; }
if [ "${1:-}" = sample ]; then
  # The template's comment is the checksum of the files it was loaded from, written once the load is done.
  template="${db}_template"
  sum="$(cat "${files[@]}" "$here/declared-names.pl" "$here/setup.sh" | sha256sum | cut -d' ' -f1)"
  if [ "$(pg -d postgres -tAc "SELECT shobj_description(oid, 'pg_database') FROM pg_database WHERE datname = '$template'")" != "$sum" ]; then
    run_sql postgres <<<"DROP DATABASE IF EXISTS \"$template\"; CREATE DATABASE \"$template\";"
    load "$template"
    run_sql postgres <<<"COMMENT ON DATABASE \"$template\" IS '$sum';"
  fi
  run_sql postgres <<<"DROP DATABASE IF EXISTS \"$db\" WITH (FORCE); CREATE DATABASE \"$db\" TEMPLATE \"$template\";"
  run_sql "$db" <"$here/sample-data.sql"
else
  load "$db"
fi
echo "$line"
