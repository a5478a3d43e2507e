#!/usr/bin/env bash
# Starts the servers the tests and the program use, on this machine only:
#   MariaDB on 127.0.0.1:3306 with its own data folder, holding the platform's database (brilatra,
#   from modelBrilatra/brilatra.sql) and the point-of-sale's (taltatix, from stubs/taltatix.sql);
#   the SQL Server stand-in (stubs/TdsServer) on 127.0.0.1:1433, in front of the taltatix database.
# Usage: stubs/servers.sh start | stop. start loads both databases anew.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
root=$(cd "$here/.." && pwd)
state=${BRILATRA_STATE:-/tmp/brilatra-servers}
sock=$state/mysqld.sock
mkdir -p "$state"

sql() { mariadb --socket="$sock" -uroot "$@"; }

stop() {
  if [ -f "$state/tds.pid" ]; then kill "$(cat "$state/tds.pid")" 2>/dev/null || true; rm -f "$state/tds.pid"; fi
  if [ -S "$sock" ]; then mariadb-admin --socket="$sock" -uroot shutdown 2>/dev/null || true; fi
  for _ in $(seq 1 30); do [ -S "$sock" ] || break; sleep 0.5; done
}

start() {
  stop
  if [ ! -d "$state/data/mysql" ]; then
    mariadb-install-db --user=root --datadir="$state/data" --auth-root-authentication-method=socket > "$state/install.log" 2>&1
  fi
  mariadbd --user=root --datadir="$state/data" --socket="$sock" --port=3306 --bind-address=127.0.0.1 \
    --pid-file="$state/mysqld.pid" --lower_case_table_names=1 --character-set-server=utf8mb4 \
    --log-error="$state/mysqld.err" > /dev/null 2>&1 &
  for _ in $(seq 1 60); do sql -e "select 1" > /dev/null 2>&1 && break; sleep 0.5; done
  sql -e "select 1" > /dev/null
  sql <<SQL
DROP DATABASE IF EXISTS brilatra; CREATE DATABASE brilatra CHARACTER SET utf8mb4;
DROP DATABASE IF EXISTS taltatix; CREATE DATABASE taltatix CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'brilatra'@'127.0.0.1' IDENTIFIED BY 'brilatra';
CREATE USER IF NOT EXISTS 'brilatra'@'localhost' IDENTIFIED BY 'brilatra';
GRANT ALL ON *.* TO 'brilatra'@'127.0.0.1'; GRANT ALL ON *.* TO 'brilatra'@'localhost';
SQL
  sql brilatra < "$root/modelBrilatra/brilatra.sql"
  [ -f "$here/taltatix.sql" ] && sql taltatix < "$here/taltatix.sql"
  if [ -f "$here/TdsServer/TdsServer.vbproj" ]; then
    dotnet build "$here/TdsServer/TdsServer.vbproj" -c Release -o "$state/tds" > "$state/tds-build.log" 2>&1
    dotnet "$state/tds/TdsServer.dll" "Server=127.0.0.1;Port=3306;User ID=brilatra;Password=brilatra" 1433 > "$state/tds.log" 2>&1 &
    echo $! > "$state/tds.pid"
    for _ in $(seq 1 60); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.5; done
  fi
}

case "${1:-start}" in
  start) start ;;
  stop) stop ;;
  *) echo "usage: $0 start|stop" >&2; exit 2 ;;
esac
