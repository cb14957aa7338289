#!/usr/bin/env bash
# Starts PostgreSQL and makes the company database and the remote customer base.
# db/setup.sh [DB RMTDB [fresh]]: with "fresh" both are dropped and loaded anew, else only when missing.
set -eu
cd "$(dirname "$0")/.."
DB=${1:-FIBO}; RMT=${2:-CustSupp}; FRESH=${3:-}
pg_lsclusters -h | grep -q online || pg_ctlcluster "$(pg_lsclusters -h | awk '{print $1; exit}')" main start
sql() { su postgres -c "psql -qtA -v ON_ERROR_STOP=1 $*"; }
[ "$(sql "-c \"select 1 from pg_roles where rolname='alvirel'\"")" = 1 ] ||
  sql "-c \"create role alvirel login createdb password 'alvirel'\""
for pair in "$DB:db/schema.sql db/seed.sql" "$RMT:stubs/rmt/custdata.sql"; do
  name=${pair%%:*}; files=${pair#*:}
  [ -n "$FRESH" ] && sql "-c 'drop database if exists \"$name\"'"
  [ "$(sql "-c \"select 1 from pg_database where datname='$name'\"")" = 1 ] && continue
  sql "-c 'create database \"$name\" owner alvirel'"
  for f in $files; do PGPASSWORD=alvirel psql -q -h 127.0.0.1 -U alvirel -v ON_ERROR_STOP=1 -d "$name" -f "$f"; done
done
