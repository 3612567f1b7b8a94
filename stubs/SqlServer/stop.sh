#!/bin/sh
# Stand-in for SQL Server: stops the stand-in started by start.sh on PORT (default 1433) and its PostgreSQL cluster.
PORT=${1:-1433}
DIR=${SQLSTUB_DIR:-/tmp/sqlserver-stub}
PGBIN=$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V | tail -1)
PIDFILE="$DIR/sqlserver-$PORT.pid"
if [ -f "$PIDFILE" ]; then kill "$(cat "$PIDFILE")" 2>/dev/null; rm -f "$PIDFILE"; fi
if [ "$(id -u)" = 0 ]; then AS="su postgres -s /bin/sh -c"; else AS="sh -c"; fi
[ -f "$DIR/pgdata/PG_VERSION" ] && $AS "$PGBIN/pg_ctl -D '$DIR/pgdata' -m fast stop" > /dev/null 2>&1
echo "SQL Server stand-in on port $PORT stopped"
