#!/usr/bin/env bash
# Stops the SQL Server Express stand-in and the KDC that start.sh started.
data=${SQLEXPRESS_DATA:-/var/lib/sqlexpress-standin}
pkill -f 'SqlExpress/bin/Debug/net48/SqlExpress.exe' || true
rm -f "$data/server.pid"
pkill -x krb5kdc || true
