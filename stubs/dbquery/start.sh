#!/usr/bin/env bash
# Starts the dbquery stand-in: PostgreSQL on 127.0.0.1:55432 with a fresh dshuttle database
# loaded from schema.sql, then the service on http://localhost:7749/dbquery/dbquery_mdp.aspx.
# Run as root or as a user that may run PostgreSQL. Logs go to $DBQUERY_DATA.
set -e
here=$(cd "$(dirname "$0")" && pwd)
data=${DBQUERY_DATA:-/tmp/dshuttle-pg}
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }

mkdir -p "$data"
[ "$(id -u)" = 0 ] && chown postgres "$data"
if [ ! -f "$data/db/PG_VERSION" ]; then
  as_pg "$pgbin/initdb" -D "$data/db" -U postgres --auth=trust >/dev/null
fi
if ! as_pg "$pgbin/pg_ctl" -D "$data/db" status >/dev/null 2>&1; then
  as_pg "$pgbin/pg_ctl" -D "$data/db" -l "$data/postgres.log" -w \
    -o "-p 55432 -k /tmp -c listen_addresses=127.0.0.1" start >/dev/null
fi
psql="$pgbin/psql -h 127.0.0.1 -p 55432 -U postgres -q -v ON_ERROR_STOP=1"
$psql -d postgres -c "drop database if exists dshuttle with (force)" -c "create database dshuttle"
$psql -d dshuttle -c "alter database dshuttle set search_path = dbo, public" -f "$here/schema.sql"

if ! (exec 3<>/dev/tcp/127.0.0.1/7749) 2>/dev/null; then
  dotnet build "$here/dbquery.vbproj" -c Release -o "$data/service" >/dev/null
  nohup dotnet "$data/service/dbquery.dll" >"$data/dbquery.log" 2>&1 &
  for i in $(seq 1 60); do (exec 3<>/dev/tcp/127.0.0.1/7749) 2>/dev/null && break; sleep 0.5; done
fi
echo "dbquery stand-in: http://localhost:7749/dbquery/dbquery_mdp.aspx (PostgreSQL on 127.0.0.1:55432)"
