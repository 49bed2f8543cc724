#!/bin/bash
# Stops the SQL Server stand-in and its private MariaDB started by start-sqlserver-standin.sh.
here=$(cd "$(dirname "$0")" && pwd)
while IFS='=' read -r k v; do
  [[ $k =~ ^STANDIN_[A-Z_]+$ && -z ${!k} ]] && export "$k=$v"
done < "$here/sqlserver-standin.conf"
d=$STANDIN_DATA
[ -s "$d/standin.pid" ] && kill "$(cat "$d/standin.pid")" 2>/dev/null; rm -f "$d/standin.pid"
[ -s "$d/mariadb.pid" ] && kill "$(cat "$d/mariadb.pid")" 2>/dev/null
for i in $(seq 60); do [ -e "$d/mariadb.sock" ] || break; sleep 0.5; done
exit 0
