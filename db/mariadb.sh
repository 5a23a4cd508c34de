#!/bin/sh
# Starts MariaDB on 127.0.0.1:3306 in a data folder of its own (ERP_DB_DIR, default /tmp/erp-mariadb),
# creates the database erp and the user erp (password erp) afresh and loads db/schema.sql, then any
# further SQL files given as arguments (e.g. db/example.sql).
set -e
here=$(cd "$(dirname "$0")" && pwd)
data=${ERP_DB_DIR:-/tmp/erp-mariadb}
sock="$data/mysqld.sock"
if ! mysqladmin --socket="$sock" -uroot ping >/dev/null 2>&1; then
  if [ ! -d "$data/mysql" ]; then
    mkdir -p "$data"
    mariadb-install-db --user=root --datadir="$data" --auth-root-authentication-method=normal >"$data.log" 2>&1
  fi
  mariadbd --user=root --datadir="$data" --socket="$sock" --bind-address=127.0.0.1 --port=3306 \
    --skip-name-resolve --pid-file="$data/mysqld.pid" >>"$data.log" 2>&1 &
  i=0
  until mysqladmin --socket="$sock" -uroot ping >/dev/null 2>&1; do
    i=$((i + 1)); [ $i -le 60 ] || { cat "$data.log"; exit 1; }; sleep 1
  done
fi
mariadb --socket="$sock" -uroot <<SQL
DROP DATABASE IF EXISTS erp;
CREATE DATABASE erp;
CREATE USER IF NOT EXISTS 'erp'@'127.0.0.1' IDENTIFIED BY 'erp';
GRANT ALL ON erp.* TO 'erp'@'127.0.0.1';
SQL
for f in "$here/schema.sql" "$@"; do mariadb --socket="$sock" -uroot erp <"$f"; done
