#!/usr/bin/env bash
# Starts PostgreSQL if it is not running; on first use creates the emr role and database and loads
# the schema and the sample data.
set -euo pipefail
cd "$(dirname "$0")/.."
pg_lsclusters -h | grep -q online || pg_ctlcluster 15 main start
until pg_isready -q -h 127.0.0.1; do sleep 1; done
if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'emr'\"" | grep -q 1; then
  su postgres -c "psql -q -v ON_ERROR_STOP=1" <<'SQL'
DO $$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'emr') THEN CREATE ROLE emr LOGIN PASSWORD 'emr'; END IF; END$$;
CREATE DATABASE emr OWNER emr;
SQL
  PGPASSWORD=emr psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U emr emr -f src/App_Data/schema.sql -f src/App_Data/sample.sql
fi
