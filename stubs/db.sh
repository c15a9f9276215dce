#!/bin/sh
# Stand-in for the price server's database: starts a MariaDB on a socket in $DB_DIR (default
# /tmp/dieselpreise-db), loads the program's schema (001_ETS2Dieselpreisupdater/sql) and the seed
# prices (stubs/seed.sql). Does nothing but load them again when the server already runs.
set -e
here=$(cd "$(dirname "$0")" && pwd)
DB_DIR=${DB_DIR:-/tmp/dieselpreise-db}
sock="$DB_DIR/mysqld.sock"
if ! mariadb-admin --socket="$sock" -u root ping >/dev/null 2>&1; then
    mkdir -p "$DB_DIR"
    [ -d "$DB_DIR/data/mysql" ] || mariadb-install-db --user=root --datadir="$DB_DIR/data" >"$DB_DIR/install.log" 2>&1
    mariadbd --user=root --datadir="$DB_DIR/data" --socket="$sock" --skip-networking \
        --pid-file="$DB_DIR/mysqld.pid" --log-error="$DB_DIR/error.log" >/dev/null 2>&1 &
    i=0
    until mariadb-admin --socket="$sock" -u root ping >/dev/null 2>&1; do
        i=$((i + 1)); [ $i -lt 60 ] || { echo "MariaDB did not start, see $DB_DIR/error.log" >&2; exit 1; }
        sleep 1
    done
fi
mariadb --socket="$sock" -u root -e "CREATE DATABASE IF NOT EXISTS dieselpreise"
mariadb --socket="$sock" -u root dieselpreise < "$here/../001_ETS2Dieselpreisupdater/sql/spritpreise.sql"
mariadb --socket="$sock" -u root dieselpreise < "$here/seed.sql"
