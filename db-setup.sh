#!/usr/bin/env bash
# Creates the role app (password app) and, for each schema file src/Database/*.sql and stubs/Databases/*.sql,
# a fresh PostgreSQL database named by the file, owned by app, and loads the file into it.
# Run as root or postgres, with the server running on this machine.
set -euo pipefail
cd "$(dirname "$0")"
pg() { if [ "$(id -un)" = postgres ]; then psql -q -v ON_ERROR_STOP=1 "$@"; else runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 "$@"; fi; }
pg -c "DO \$\$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'app') THEN CREATE ROLE app LOGIN PASSWORD 'app'; END IF; END\$\$;"
for f in src/Database/*.sql stubs/Databases/*.sql; do
  [ -e "$f" ] || continue
  db=$(basename "$f" .sql)
  pg -c "DROP DATABASE IF EXISTS $db WITH (FORCE)" -c "CREATE DATABASE $db OWNER app ENCODING 'UTF8' TEMPLATE template0"
  PGPASSWORD=app psql -q -v ON_ERROR_STOP=1 -h localhost -U app -d "$db" -f "$f"
done
