#!/bin/bash
# Starts MariaDB when it is not running, sets the server settings the program's SQL needs, creates
# the database and the application user chronos (password chronos) and loads schema.sql and seed.sql.
#   bash 001_Chronos/sql/setup-db.sh                -> database chronos; an existing one keeps its rows
#   bash 001_Chronos/sql/setup-db.sh chronos_test   -> any other name is dropped and loaded from scratch
# Runs as root (or through sudo); root reaches the server over its socket.
set -e
DB=${1:-chronos}
HERE=$(cd "$(dirname "$0")" && pwd)
SUDO=""; [ "$(id -u)" = 0 ] || SUDO=sudo
SQL="$SUDO mariadb -u root"
MODE="STRICT_TRANS_TABLES,ERROR_FOR_DIVISION_BY_ZERO,NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION"

# The SQL groups by non-aggregated columns (no ONLY_FULL_GROUP_BY), writes 'A\\B' keys (no
# NO_BACKSLASH_ESCAPES), passes ID=0 for new rows (no NO_AUTO_VALUE_ON_ZERO) and writes table names
# and aliases in mixed case (lower_case_table_names=1, read only at server start).
CNF=/etc/mysql/mariadb.conf.d/60-chronos.cnf
if [ -d /etc/mysql/mariadb.conf.d ]; then
    printf '[mysqld]\nsql_mode = %s\nlower_case_table_names = 1\n' "$MODE" | $SUDO tee $CNF >/dev/null
fi

ping() { $SUDO mariadb-admin ping --silent >/dev/null 2>&1; }
start() {
    [ -d /var/lib/mysql/mysql ] || $SUDO mariadb-install-db --user=mysql >/dev/null
    $SUDO service mariadb start >/dev/null 2>&1 || true
    if ! ping; then
        $SUDO mkdir -p /run/mysqld && $SUDO chown mysql:mysql /run/mysqld
        $SUDO sh -c 'nohup mysqld_safe >/dev/null 2>&1 &'
    fi
    for i in $(seq 60); do ping && return; sleep 1; done
    echo "MariaDB does not answer" >&2; exit 1
}
ping || start
if [ "$($SQL -N -e 'SELECT @@lower_case_table_names')" != 1 ]; then
    $SUDO mariadb-admin shutdown
    for i in $(seq 30); do ping || break; sleep 1; done
    start
fi

$SQL -e "SET GLOBAL sql_mode='$MODE';"
[ "$DB" = chronos ] || $SQL -e "DROP DATABASE IF EXISTS \`$DB\`;"
$SQL <<SQL
CREATE DATABASE IF NOT EXISTS \`$DB\` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE USER IF NOT EXISTS 'chronos'@'localhost', 'chronos'@'127.0.0.1';
ALTER USER 'chronos'@'localhost' IDENTIFIED VIA mysql_native_password USING PASSWORD('chronos');
ALTER USER 'chronos'@'127.0.0.1' IDENTIFIED VIA mysql_native_password USING PASSWORD('chronos');
GRANT SELECT, INSERT, UPDATE, DELETE, CREATE TEMPORARY TABLES, EXECUTE ON \`$DB\`.* TO 'chronos'@'localhost', 'chronos'@'127.0.0.1';
SQL
$SQL "$DB" < "$HERE/schema.sql"
$SQL "$DB" < "$HERE/seed.sql"
echo "database $DB ready (user chronos, password chronos)"
