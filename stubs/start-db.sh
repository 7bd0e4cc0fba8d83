#!/bin/bash
# Stand-in for the SQL Server: starts Debian's PostgreSQL 15 cluster (listens on 127.0.0.1:5432, Debian
# default), creates role and database labelprint (password labelprint) and, when it created the database,
# loads stubs/sqlserver-compat.sql (as postgres), db/schema.sql, db/data.sql and the center stand-in's store
# stubs/center-server.sql (as labelprint) into it.
# Safe to run again; exits non-zero on failure.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"

# psql as the postgres superuser, SQL on standard input (through su when run as root)
pg() {
  if [ "$(id -u)" = 0 ]; then su postgres -c "psql -X -q -v ON_ERROR_STOP=1 $*"
  else psql -X -q -v ON_ERROR_STOP=1 "$@"; fi
}

pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start
for i in $(seq 1 30); do pg_isready -q -h 127.0.0.1 -p 5432 && break; sleep 1; done
pg_isready -q -h 127.0.0.1 -p 5432

pg -d postgres <<'SQL'
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'labelprint') THEN CREATE ROLE labelprint; END IF;
END $$;
ALTER ROLE labelprint LOGIN PASSWORD 'labelprint';
SQL

if [ -z "$(echo "SELECT 1 FROM pg_database WHERE datname = 'labelprint'" | pg -d postgres -tA)" ]; then
  echo "CREATE DATABASE labelprint OWNER labelprint ENCODING 'UTF8' TEMPLATE template0" | pg -d postgres
  if ! { echo 'SET client_min_messages = warning;'; cat "$root/stubs/sqlserver-compat.sql"; echo 'SET ROLE labelprint;'
         cat "$root/db/schema.sql" "$root/db/data.sql" "$root/stubs/center-server.sql"; } | pg -d labelprint -1; then
    echo "DROP DATABASE labelprint" | pg -d postgres
    echo "start-db.sh: loading the database failed" >&2
    exit 1
  fi
fi
echo "start-db.sh: PostgreSQL ready on 127.0.0.1:5432, database labelprint"
