#!/usr/bin/env bash
# Stops the SQL Server stand-in that start.sh started, by its PID.
DIR=${FACTURAK_SQLSERVER_DIR:-/tmp/facturak-sqlserver}
[ -f "$DIR/run/mysqld.pid" ] || exit 0
pid=$(cat "$DIR/run/mysqld.pid")
kill "$pid" 2>/dev/null || exit 0
for _ in $(seq 1 100); do kill -0 "$pid" 2>/dev/null || exit 0; sleep 0.1; done
