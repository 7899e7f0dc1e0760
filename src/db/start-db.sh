#!/usr/bin/env bash
# Starts, when nothing answers there, a PostgreSQL cluster of its own on 127.0.0.1:${H2502MT_PGPORT:-55432}
# and loads the schema and the sample data into a fresh database h2502mt (user and password h2502mt).
# The image URL of the name master (999/329) is set to the stand-in image folder stubs/images.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
port=${H2502MT_PGPORT:-55432}
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
# A cluster that another session left behind may look alive to pg_ctl and still not answer here:
# when nothing answers on the port, a new cluster is made in a folder of its own.
if ! "$bin/pg_isready" -q -h 127.0.0.1 -p "$port"; then
  data=${H2502MT_PGDATA:-$(mktemp -d /tmp/h2502mt-pgdata.XXXXXX)}
  mkdir -p "$data"; [ "$(id -u)" = 0 ] && chown postgres "$data"
  [ -f "$data/PG_VERSION" ] || as_pg "$bin/initdb" -D "$data" -U postgres --auth=trust -E UTF8 --locale=C >/dev/null
  as_pg "$bin/pg_ctl" -D "$data" -l "$data/server.log" -w \
    -o "-c listen_addresses=127.0.0.1 -p $port -k $data" start >/dev/null
fi
psql() { command psql -h 127.0.0.1 -p "$port" -U postgres -v ON_ERROR_STOP=1 -q "$@"; }
psql -d postgres -c "DROP DATABASE IF EXISTS h2502mt" -c "DROP ROLE IF EXISTS h2502mt" \
     -c "CREATE ROLE h2502mt LOGIN PASSWORD 'h2502mt'" -c "CREATE DATABASE h2502mt OWNER h2502mt"
images=$(cd "$here/../../stubs/images" 2>/dev/null && pwd || echo "")
PGPASSWORD=h2502mt command psql -h 127.0.0.1 -p "$port" -U h2502mt -d h2502mt -v ON_ERROR_STOP=1 -q \
  -v images="$images/" -f "$here/schema.sql" -f "$here/data.sql" \
  -f - <<<"UPDATE sname SET nm2 = :'images' WHERE kaisya = 1 AND main = 999 AND sub = 329;"
echo "PostgreSQL on 127.0.0.1:$port, database h2502mt loaded"
