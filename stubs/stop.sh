#!/usr/bin/env bash
# Stops the SQL Server Express stand-in and the KDC that start.sh started, by the process ids it
# wrote in the data folder; a KDC that start.sh found running is left as it is.
data=${SQLEXPRESS_DATA:-/var/lib/sqlexpress-standin}
for pidfile in "$data/server.pid" "$data/krb5kdc.pid"; do
  [ -e "$pidfile" ] || continue
  pid=$(cat "$pidfile")
  kill "$pid" 2>/dev/null
  for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
  rm -f "$pidfile"
done
exit 0
