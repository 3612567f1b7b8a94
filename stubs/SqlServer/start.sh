#!/bin/sh
# Stand-in for SQL Server: starts a PostgreSQL cluster of its own (if not running) and then the
# TDS stand-in (SqlServer.dll) in the background, and waits until it accepts connections.
# Safe to run again: a stand-in already running on the port is left as it is.
# Usage: start.sh [PORT]   (default 1433)
# Settings (environment): SQLSTUB_DIR (default /tmp/sqlserver-stub: pgdata, backup, logs),
#   SQLSTUB_PGPORT (default 5433), SQLSTUB_USER / SQLSTUB_PASSWORD (the SQL login, default sa / Sa-Stub-2024).
set -e
PORT=${1:-1433}
DIR=${SQLSTUB_DIR:-/tmp/sqlserver-stub}
PGPORT=${SQLSTUB_PGPORT:-5433}
USER_=${SQLSTUB_USER:-sa}
PASS_=${SQLSTUB_PASSWORD:-Sa-Stub-2024}
HERE=$(cd "$(dirname "$0")" && pwd)
PGBIN=$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V | tail -1)
LOG="$DIR/sqlserver-$PORT.log"
PIDFILE="$DIR/sqlserver-$PORT.pid"
if [ -f "$PIDFILE" ] && grep -q "SqlServer.dll" "/proc/$(cat "$PIDFILE")/cmdline" 2>/dev/null && grep -q "ready" "$LOG" 2>/dev/null; then
  echo "SQL Server stand-in already running on 127.0.0.1,$PORT (login $USER_, pid $(cat "$PIDFILE"))"
  exit 0
fi
mkdir -p "$DIR/backup"
chmod 777 "$DIR" "$DIR/backup"
# PostgreSQL refuses to run as root: run it as the postgres user then.
if [ "$(id -u)" = 0 ]; then AS="su postgres -s /bin/sh -c"; else AS="sh -c"; fi
if [ ! -f "$DIR/pgdata/PG_VERSION" ]; then
  rm -rf "$DIR/pgdata"; mkdir -p "$DIR/pgdata"; [ "$(id -u)" = 0 ] && chown postgres "$DIR/pgdata"
  $AS "$PGBIN/initdb -D '$DIR/pgdata' -U postgres --auth=trust -E UTF8 --locale=C.UTF-8" > "$DIR/initdb.log"
fi
if ! $AS "$PGBIN/pg_ctl -D '$DIR/pgdata' status" > /dev/null 2>&1; then
  $AS "$PGBIN/pg_ctl -D '$DIR/pgdata' -w -l '$DIR/pgdata/postgres.log' -o \"-p $PGPORT -k '$DIR/pgdata' -c listen_addresses=127.0.0.1\" start" > /dev/null
fi
DLL="$HERE/bin/Debug/SqlServer.dll"
if [ ! -f "$DLL" ] || [ -n "$(find "$HERE" -maxdepth 1 -newer "$DLL" \( -name '*.vb' -o -name '*.sql' -o -name '*.vbproj' \))" ]; then
  dotnet build "$HERE/SqlServer.vbproj" > "$DIR/build.log" 2>&1 || { cat "$DIR/build.log"; exit 1; }
fi
nohup dotnet "$DLL" --port "$PORT" --pg "Host=127.0.0.1;Port=$PGPORT;Username=postgres" \
  --user "$USER_" --password "$PASS_" --backup "$DIR/backup" --pgbin "$PGBIN" > "$LOG" 2>&1 &
echo $! > "$PIDFILE"
i=0
until grep -q "ready" "$LOG" 2>/dev/null; do
  i=$((i+1))
  if [ $i -gt 60 ] || ! kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
    cat "$LOG"; echo "SQL Server stand-in did not start" >&2; exit 1
  fi
  sleep 1
done
echo "SQL Server stand-in ready on 127.0.0.1,$PORT (login $USER_, pid $(cat "$PIDFILE"))"
