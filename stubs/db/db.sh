#!/bin/bash
# Starts the PostgreSQL 15 that stands in for the shop's SQL Server on 127.0.0.1:5432 (or reuses
# one already up there), then makes the role teldafen and a fresh database with the schema.
# Usage: stubs/db/db.sh <database> [sample]   (sample also loads sample.sql)
set -e
here="$(cd "$(dirname "$0")" && pwd)"
db="${1:-teldafen}"
data=/var/tmp/teldafen-pgdata
as_pg() { if [ "$(id -u)" = 0 ]; then su postgres -c "$*"; else bash -c "$*"; fi; }
export PGOPTIONS="-c client_min_messages=warning"
psql_pg() { as_pg "psql -q -v ON_ERROR_STOP=1 -h $sock -p 5432 -U postgres $*"; }

if ! pg_isready -q -h 127.0.0.1 -p 5432; then
    if [ ! -s "$data/PG_VERSION" ]; then
        mkdir -p "$data" && chown postgres "$data" 2>/dev/null || true
        as_pg "initdb -D $data -U postgres -E UTF8 --locale=C.UTF-8 --auth-local=trust --auth-host=scram-sha-256" >/dev/null
    fi
    as_pg "pg_ctl -D $data -l $data/server.log -w -o '-h 127.0.0.1 -p 5432 -k /tmp' start" >/dev/null
fi

sock=/tmp; [ -S /tmp/.s.PGSQL.5432 ] || sock=/var/run/postgresql
psql_pg "-d postgres" <<'SQL'
Do $$ Begin
    If Not Exists (Select From pg_roles Where rolname = 'teldafen') Then Create Role teldafen Login Password 'teldafen'; End If;
End $$;
SQL
psql_pg "-d postgres -c 'Drop Database If Exists $db With (Force)' -c 'Create Database $db Owner teldafen'"
psql_pg "-d $db" < "$here/schema.sql"
if [ "$2" = sample ]; then (echo 'Set Role teldafen;'; cat "$here/sample.sql") | psql_pg "-d $db"; fi
