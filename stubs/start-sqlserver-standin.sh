#!/bin/bash
# Starts the SQL Server stand-in (stubs/SqlServerStandIn under mono) and the private MariaDB it hands the work to.
# Settings: stubs/sqlserver-standin.conf, overridden by environment variables of the same name.
set -e
here=$(cd "$(dirname "$0")" && pwd)
while IFS='=' read -r k v; do
  [[ $k =~ ^STANDIN_[A-Z_]+$ && -z ${!k} ]] && export "$k=$v"
done < "$here/sqlserver-standin.conf"
d=$STANDIN_DATA; mkdir -p "$d"
exe=$(ls -t "$here"/SqlServerStandIn/bin/*/net48/SqlServerStandIn.exe 2>/dev/null | head -1)
if [ -z "$exe" ]; then
  dotnet build "$here/SqlServerStandIn/SqlServerStandIn.vbproj" -c Release >"$d/build.log" 2>&1 || { cat "$d/build.log"; exit 1; }
  exe=$here/SqlServerStandIn/bin/Release/net48/SqlServerStandIn.exe
fi
my="--no-defaults --datadir=$d/db --socket=$d/mariadb.sock --pid-file=$d/mariadb.pid --bind-address=127.0.0.1 --port=$STANDIN_MARIADB_PORT --user=$(id -un)"
opts="--lower-case-table-names=1 --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci --skip-log-bin --innodb-buffer-pool-size=64M --innodb-flush-log-at-trx-commit=2 --skip-name-resolve --max-connections=500"
if [ ! -d "$d/db/mysql" ]; then
  mariadb-install-db $my --auth-root-authentication-method=normal --skip-test-db $opts >"$d/install.log" 2>&1 || { cat "$d/install.log"; exit 1; }
fi
if ! mariadb-admin --no-defaults --socket="$d/mariadb.sock" -uroot ping >/dev/null 2>&1; then
  nohup mariadbd $my $opts --log-error="$d/mariadb.err" >/dev/null 2>&1 &
fi
for i in $(seq 60); do mariadb-admin --no-defaults --socket="$d/mariadb.sock" -uroot ping >/dev/null 2>&1 && break; sleep 0.5; done
mariadb-admin --no-defaults --socket="$d/mariadb.sock" -uroot ping >/dev/null || { cat "$d/mariadb.err"; exit 1; }
if [ ! -s "$d/standin.pid" ] || ! kill -0 "$(cat "$d/standin.pid")" 2>/dev/null; then
  nohup mono "$exe" >"$d/standin.log" 2>&1 &
  echo $! >"$d/standin.pid"
fi
for i in $(seq 60); do (exec 3<>/dev/tcp/$STANDIN_ADDRESS/$STANDIN_PORT) 2>/dev/null && break; sleep 0.5; done
(exec 3<>/dev/tcp/$STANDIN_ADDRESS/$STANDIN_PORT) 2>/dev/null || { cat "$d/standin.log"; exit 1; }
echo "SQL Server stand-in on $STANDIN_ADDRESS,$STANDIN_PORT (MariaDB on 127.0.0.1:$STANDIN_MARIADB_PORT, data in $d)"
