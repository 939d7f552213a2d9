#!/usr/bin/env bash
# Stand-in database for the Oracle server: starts Debian's PostgreSQL 15 as the postgres user on
# 127.0.0.1:55432 with role and database ccm (password ccm). Run again, it leaves a running server alone.
set -euo pipefail
bin=/usr/lib/postgresql/15/bin
data=${CCM_PGDATA:-/var/tmp/ccm-pgdata}
port=55432
run() { su postgres -s /bin/sh -c "$*"; }

if [ ! -s "$data/PG_VERSION" ]; then
  mkdir -p "$data" && chown postgres "$data"
  pw=$(mktemp) && echo postgres > "$pw" && chown postgres "$pw"
  run "$bin/initdb -D '$data' -U postgres --pwfile='$pw' --auth-host=scram-sha-256 --auth-local=trust" >/dev/null
  rm -f "$pw"
fi
if ! "$bin/pg_isready" -q -h 127.0.0.1 -p $port; then
  # nothing answers: lock files left by an earlier machine's server may name a PID now in other use
  rm -f "$data/postmaster.pid" /tmp/.s.PGSQL.$port.lock
  run "$bin/pg_ctl -D '$data' -l '$data/server.log' -w -o \"-h 127.0.0.1 -p $port -k /tmp\" start" >/dev/null
fi
psql_admin() { run "$bin/psql -h /tmp -p $port -U postgres -tAq $*"; }
if [ "$(psql_admin "-c \"SELECT 1 FROM pg_roles WHERE rolname = 'ccm'\"")" != 1 ]; then
  psql_admin "-c \"CREATE ROLE ccm LOGIN CREATEROLE PASSWORD 'ccm'\""
fi
if [ "$(psql_admin "-c \"SELECT 1 FROM pg_database WHERE datname = 'ccm'\"")" != 1 ]; then
  psql_admin "-c \"CREATE DATABASE ccm OWNER ccm\""
fi
echo "database: 127.0.0.1:$port/ccm"
