#!/usr/bin/env bash
# Makes sure a PostgreSQL answers on 127.0.0.1:5432 (starting a throw-away cluster as user postgres
# when none does) and creates the database named in Setting.ini from db/schema.sql and db/seed.sql.
#   scripts/db.sh          create the database if it is missing
#   scripts/db.sh --reset  drop and create it anew
set -euo pipefail
cd "$(dirname "$0")/.."
DB=business
PGBIN=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
if ! psql -h 127.0.0.1 -p 5432 -U postgres -c 'select 1' postgres >/dev/null 2>&1; then
  D=$(mktemp -d /tmp/pg.XXXXXX); chown postgres "$D"
  su postgres -c "$PGBIN/initdb -D $D/data -E UTF8 --locale=C.UTF-8 -A trust -U postgres >/dev/null && \
    $PGBIN/pg_ctl -D $D/data -o '-p 5432 -k $D -c listen_addresses=127.0.0.1' -l $D/log -w start >/dev/null"
fi
if [ "${1:-}" = "--reset" ]; then psql -q -h 127.0.0.1 -U postgres -c "DROP DATABASE IF EXISTS $DB WITH (FORCE)" postgres; fi
if ! psql -h 127.0.0.1 -U postgres -lqt | cut -d'|' -f1 | grep -qw "$DB"; then
  psql -q -h 127.0.0.1 -U postgres -c "CREATE DATABASE $DB" postgres
  psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U postgres -d $DB -f db/schema.sql -f db/seed.sql >/dev/null
fi
