#!/usr/bin/env bash
# Stand-in for SQL Server: starts PostgreSQL (a new cluster in a temporary folder, on PgPort) and the
# TDS server (on TdsPort, both from SqlServer.settings), which makes the database and applies
# compat.sql and ../../database/*.sql to it; waits until both answer. Stop them with stop.sh.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
. "$here/SqlServer.settings"
run="${TMPDIR:-/tmp}/minetra-sqlserver-$TdsPort"
bash "$here/stop.sh" 2>/dev/null || true
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
dll="$here/bin/Debug/net10.0/SqlServer.dll"
[ -f "$dll" ] || dotnet build "$here/SqlServer.vbproj" -nologo -v q -clp:ErrorsOnly
mkdir -p "$run"
printf '%s\n' "$Password" > "$run/pw"
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
[ "$(id -u)" = 0 ] && chown -R postgres "$run"
as_pg "$bin/initdb" -D "$run/data" -U "$User" --pwfile="$run/pw" --auth=scram-sha-256 -E UTF8 --locale=C.UTF-8 >"$run/initdb.log"
as_pg "$bin/pg_ctl" -D "$run/data" -l "$run/postgres.log" -w \
  -o "-c listen_addresses=127.0.0.1 -c unix_socket_directories='$run' -p $PgPort" start >/dev/null
nohup dotnet "$dll" "$here/SqlServer.settings" "$here/../../database" >"$run/server.log" 2>&1 &
echo $! > "$run/server.pid"
for _ in $(seq 1 100); do
  if (exec 3<>"/dev/tcp/127.0.0.1/$TdsPort") 2>/dev/null; then echo "SQL Server stand-in on 127.0.0.1,$TdsPort"; exit 0; fi
  kill -0 "$(cat "$run/server.pid")" 2>/dev/null || break
  sleep 0.2
done
cat "$run/server.log" >&2
echo "SQL Server stand-in did not start" >&2
exit 1
