#!/bin/bash
# Starts the catalogue's MariaDB on 127.0.0.1:3306 (data in $DBADMIN_DB_DIR, default /tmp/dbadmin-mariadb)
# unless one answers there already, and gives the settings' user (dbadmin/dbadmin) its rights.
set -e
DIR=${DBADMIN_DB_DIR:-/tmp/dbadmin-mariadb}
SOCK="$DIR/mysqld.sock"
ping() { mariadb-admin --protocol=tcp -h127.0.0.1 -P3306 -udbadmin -pdbadmin ping >/dev/null 2>&1; }
ping && exit 0
if [ ! -d "$DIR/mysql" ]; then
  mkdir -p "$DIR"
  mariadb-install-db --user=root --datadir="$DIR" >/dev/null
fi
if ! mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1; then
  rm -f "$SOCK" "$DIR/mysqld.pid"   # left by a server that was killed
  nohup mariadbd --user=root --datadir="$DIR" --bind-address=127.0.0.1 --port=3306 --socket="$SOCK" \
    --pid-file="$DIR/mysqld.pid" --log-error="$DIR/error.log" >/dev/null 2>&1 &
fi
for i in $(seq 1 120); do [ -S "$SOCK" ] && mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1 && break; sleep 0.5; done
mariadb --socket="$SOCK" -uroot -e "CREATE USER IF NOT EXISTS 'dbadmin'@'%' IDENTIFIED BY 'dbadmin';
  CREATE USER IF NOT EXISTS 'dbadmin'@'localhost' IDENTIFIED BY 'dbadmin';
  GRANT ALL ON *.* TO 'dbadmin'@'%'; GRANT ALL ON *.* TO 'dbadmin'@'localhost'; FLUSH PRIVILEGES;"
ping
