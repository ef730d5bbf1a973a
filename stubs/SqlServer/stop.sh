#!/usr/bin/env bash
# Stand-in for SQL Server: stops the TDS server and PostgreSQL that start.sh started and removes
# their temporary folder.
set -u
here=$(cd "$(dirname "$0")" && pwd)
. "$here/SqlServer.settings"
run="${TMPDIR:-/tmp}/minetra-sqlserver-$TdsPort"
[ -d "$run" ] || exit 0
[ -f "$run/server.pid" ] && kill "$(cat "$run/server.pid")" 2>/dev/null
if [ -f "$run/data/postmaster.pid" ]; then
  bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
  if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$bin/pg_ctl" -D "$run/data" -m fast -w stop >/dev/null
  else "$bin/pg_ctl" -D "$run/data" -m fast -w stop >/dev/null; fi
fi
rm -rf "$run"
