#!/usr/bin/env bash
# Stand-in for SQL Server: starts a private MariaDB server on 127.0.0.1:33306 (data in $FACTURAK_SQLSERVER_DIR,
# /tmp/facturak-sqlserver by default), creates the suite's databases and loads database/ and the seed through the
# stand-in provider. Already running: does nothing. --reload: drops the databases, re-creates and reloads them.
# Each database gets shims.mariadb.sql, then database/<db>/*.sql, then seed/<db>/*.sql, in name order.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd); root=$(cd "$here/../.." && pwd)
DIR=${FACTURAK_SQLSERVER_DIR:-/tmp/facturak-sqlserver}; PORT=${FACTURAK_SQLSERVER_PORT:-33306}
USER_=sa; PASS=Facturak.2026
DATABASES="ebook estuder pass interface"
reload=0; [ "${1:-}" = "--reload" ] && reload=1

if ! command -v mariadbd >/dev/null && [ ! -x /usr/sbin/mariadbd ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server mariadb-client >/dev/null
fi
client() { mariadb --defaults-file="$DIR/my.cnf" -uroot "$@"; }

running=0
if [ -f "$DIR/run/mysqld.pid" ] && [ "$(cat "/proc/$(cat "$DIR/run/mysqld.pid")/comm" 2>/dev/null)" = mariadbd ]; then running=1; fi
if [ $running = 1 ] && [ $reload = 0 ]; then exit 0; fi

if [ $running = 0 ]; then
  mkdir -p "$DIR/data" "$DIR/run"
  cat > "$DIR/my.cnf" <<CNF
[client]
socket=$DIR/run/mysqld.sock
[mysqld]
datadir=$DIR/data
socket=$DIR/run/mysqld.sock
pid-file=$DIR/run/mysqld.pid
bind-address=127.0.0.1
port=$PORT
user=root
skip-name-resolve
skip-log-bin
lower_case_table_names=1
sql_mode=MSSQL,NO_BACKSLASH_ESCAPES
character-set-server=utf8mb4
collation-server=utf8mb4_general_ci
innodb_flush_log_at_trx_commit=0
log-error=$DIR/mysqld.log
CNF
  if [ ! -d "$DIR/data/mysql" ]; then
    mariadb-install-db --defaults-file="$DIR/my.cnf" --auth-root-authentication-method=normal >"$DIR/install.log" 2>&1
  fi
  setsid /usr/sbin/mariadbd --defaults-file="$DIR/my.cnf" </dev/null >/dev/null 2>&1 &
  for _ in $(seq 1 100); do mariadb-admin --defaults-file="$DIR/my.cnf" -uroot ping >/dev/null 2>&1 && break; sleep 0.2; done
  mariadb-admin --defaults-file="$DIR/my.cnf" -uroot ping >/dev/null
  client -e "CREATE USER IF NOT EXISTS '$USER_'@'127.0.0.1' IDENTIFIED BY '$PASS'; CREATE USER IF NOT EXISTS '$USER_'@'localhost' IDENTIFIED BY '$PASS';
             GRANT ALL PRIVILEGES ON *.* TO '$USER_'@'127.0.0.1' WITH GRANT OPTION; GRANT ALL PRIVILEGES ON *.* TO '$USER_'@'localhost' WITH GRANT OPTION;"
  reload=1   # a server that starts loads the schema and the seed of this checkout afresh
fi
[ $reload = 1 ] || exit 0

# The loader is the provider's own program; .ci/run builds it with the solution, a bare checkout builds it here.
exe="$here/bin/Debug/SqlServerStandIn.exe"
[ -f "$exe" ] || dotnet build "$here/SqlServerStandIn.csproj" -nologo -v:q >/dev/null
for db in $DATABASES; do
  client -e "DROP DATABASE IF EXISTS efact_$db; CREATE DATABASE efact_$db CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci"
  files=("$here/shims.mariadb.sql")
  for f in "$root/database/$db"/*.sql "$here/seed/$db"/*.sql; do [ -f "$f" ] && files+=("$f"); done
  mono "$exe" "Data Source=127.0.0.1,$PORT;Initial Catalog=efact_$db;User ID=$USER_;Password=$PASS" "${files[@]}"
done
# SQL Server's master database, through which the programs create databases, with its system catalog.
client -e "CREATE DATABASE IF NOT EXISTS master CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci"
mono "$exe" "Data Source=127.0.0.1,$PORT;Initial Catalog=master;User ID=$USER_;Password=$PASS" "$here/shims.mariadb.sql"
