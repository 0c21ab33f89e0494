#!/usr/bin/env bash
# Stops the SQL Server Express stand-in and the KDC that start.sh started.
data=${SQLEXPRESS_DATA:-/var/lib/sqlexpress-standin}
[ -e "$data/server.pid" ] && kill "$(cat "$data/server.pid")" 2>/dev/null
rm -f "$data/server.pid"
pkill -x krb5kdc || true
