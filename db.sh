#!/bin/bash
# Starts MariaDB on 127.0.0.1:3306 (or GALNENIA_PORT) (when nothing answers there yet) and loads the program's schema.
# The data folder is GALNENIA_DB, /var/tmp/galnenia-db by default.
cd "$(dirname "$0")"
DATADIR=${GALNENIA_DB:-/var/tmp/galnenia-db}
PORT=${GALNENIA_PORT:-3306}
if ! mariadb -h127.0.0.1 -P$PORT -uroot -e 'select 1' >/dev/null 2>&1; then
  if [ ! -d "$DATADIR/mysql" ]; then
    mkdir -p "$DATADIR"
    mariadb-install-db --user="$(id -un)" --datadir="$DATADIR" --auth-root-authentication-method=normal \
      --lower-case-table-names=1 >"$DATADIR/install.log" 2>&1 || { cat "$DATADIR/install.log"; exit 1; }
  fi
  mariadbd --no-defaults --user="$(id -un)" --datadir="$DATADIR" --socket="$DATADIR/sock" --port=$PORT \
    --bind-address=127.0.0.1 --local-infile=1 --lower-case-table-names=1 --pid-file="$DATADIR/pid" \
    >"$DATADIR/server.log" 2>&1 &
  for i in $(seq 60); do
    mariadb -h127.0.0.1 -P$PORT -uroot -e 'select 1' >/dev/null 2>&1 && break
    sleep 1
  done
fi
mariadb -h127.0.0.1 -P$PORT -uroot < src/Database/schema.sql
