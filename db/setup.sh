#!/usr/bin/env bash
# Starts the local PostgreSQL that stands in for the program's data host (stubs/OleDb/start-db.sh:
# 127.0.0.1 only, port CALIBER_PGPORT, default 55432, database CALIBER_PGDB, default caliber) and
# loads the data host's tables and procedures (db/schema.sql, then db/procedures/*.sql, one file for
# each group of ../shared/procs.groups); with "sample", the database is emptied first and then holds the
# sample data (db/sample-data.sql) alone, so no rows of an earlier run stay beside it. Prints the
# setting line:   eval "$(bash db/setup.sh sample)"
set -euo pipefail
# Each statement of the files is a transaction of its own (thousands a load): its commit goes on without waiting for the disk.
export PGOPTIONS="-c client_min_messages=warning -c check_function_bodies=off -c synchronous_commit=off"
here="$(cd "$(dirname "$0")" && pwd)"
line="$(bash "$here/../stubs/OleDb/start-db.sh")"
psql_args=(-h 127.0.0.1 -p "${CALIBER_PGPORT:-55432}" -U postgres -d "${CALIBER_PGDB:-caliber}" -q -v ON_ERROR_STOP=1)
bin="$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)"
shopt -s nullglob
files=("$here/schema.sql" "$here"/procedures/*.sql)
[ "${1:-}" = sample ] && files+=("$here/sample-data.sql")
# psql runs as the caller (or as postgres for root): the files are handed over on stdin.
run_sql() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$bin/psql" "${psql_args[@]}" >&2
  else "$bin/psql" "${psql_args[@]}" >&2; fi; }
[ "${1:-}" = sample ] && run_sql <<<"DROP SCHEMA public CASCADE; CREATE SCHEMA public;"
for f in "${files[@]}"; do run_sql <"$f"; done
{ echo "DROP TABLE IF EXISTS DeclaredColumnNames; CREATE TABLE DeclaredColumnNames (Names text[]);"
  LC_ALL=C perl -0777 -n "$here/declared-names.pl" "$here/schema.sql" "$here"/procedures/*.sql; } | run_sql
echo "$line"
