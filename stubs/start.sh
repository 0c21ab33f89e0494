#!/usr/bin/env bash
# Starts the SQL Server Express stand-in (SqlExpress/) and the local sign-in it needs:
# a Kerberos realm so that Integrated Security works for the user who runs this, an install folder
# with AMDBv3.mdf and AMDBv3Reporting.mdf (SQLite files made from 003's schema) and the INSTLOC
# registry value pointing at it. Safe to run twice. Settings: INSTLOC, SQLEXPRESS_DATA.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
top=$(dirname "$here")
realm=STANDIN.LOCAL
instloc=${INSTLOC:-/srv/instloc}
data=${SQLEXPRESS_DATA:-/var/lib/sqlexpress-standin}
user=$(id -un)

# The local realm, its KDC, and a ticket for this user.
if ! grep -q "default_realm = $realm" /etc/krb5.conf 2>/dev/null; then
  cat > /etc/krb5.conf <<CONF
[libdefaults]
    default_realm = $realm
    dns_lookup_realm = false
    dns_lookup_kdc = false
    dns_canonicalize_hostname = false
    rdns = false
[realms]
    $realm = {
        kdc = 127.0.0.1
        admin_server = 127.0.0.1
    }
[domain_realm]
    localhost = $realm
CONF
fi
if [ ! -e /var/lib/krb5kdc/principal ]; then
  kdb5_util create -s -r "$realm" -P standin-master-key >/dev/null
fi
kadmin.local -q "addprinc -pw standin $user" >/dev/null 2>&1 || true
kadmin.local -q "addprinc -randkey MSSQLSvc/localhost:sqlexpress" >/dev/null 2>&1 || true
mkdir -p "$data"
pgrep -x krb5kdc >/dev/null || krb5kdc -P "$data/krb5kdc.pid"
for _ in $(seq 40); do echo standin | kinit "$user" >/dev/null 2>&1 && break; sleep 0.25; done
klist -s

# The install folder and the registry value the programs read.
mkdir -p "$instloc/Logs"
[ -e "$instloc/AMDBv3.mdf" ] || sqlite3 "$instloc/AMDBv3.mdf" < "$top/003_DBInstall/src/AMDBv3.sql"
[ -e "$instloc/AMDBv3Reporting.mdf" ] || sqlite3 "$instloc/AMDBv3Reporting.mdf" < "$top/003_DBInstall/src/AMDBv3Reporting.sql"
key=/etc/mono/registry/LocalMachine/software/lansavik/amv3
mkdir -p "$key"
if [ ! -e "$key/values.xml" ]; then
  echo "<values></values>" > "$key/values.xml"
fi
INSTLOC="$instloc" perl -0pi -e 's{\s*<value name="INSTLOC"\s[^>]*>[^<]*</value>}{}; s{</values>}{<value name="INSTLOC" type="string">$ENV{INSTLOC}</value></values>}' "$key/values.xml"

# The server, in the background.
exe="$here/SqlExpress/bin/Debug/net48/SqlExpress.exe"
[ -e "$exe" ] || dotnet build "$here/SqlExpress/SqlExpress.vbproj" -nologo -v q >/dev/null
if [ -e "$data/server.pid" ] && kill -0 "$(cat "$data/server.pid")" 2>/dev/null; then
  exit 0
fi
nohup mono "$exe" "$data" > "$data/server.log" 2>&1 &
echo $! > "$data/server.pid"
for _ in $(seq 50); do grep -q listening "$data/server.log" && exit 0; sleep 0.2; done
echo "the SQL Server Express stand-in did not start; see $data/server.log" >&2
exit 1
