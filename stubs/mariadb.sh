#!/usr/bin/env bash
# Stand-in for the SQL Server that the program expects: Debian's MariaDB, started on 127.0.0.1
# with a data folder of its own. Usage: stubs/mariadb.sh start|stop
# Settings (environment): MARIADB_PORT (3306), MARIADB_DIR (/tmp/gdmaster-mariadb),
# MARIADB_LOGIN (gdmaster) and MARIADB_PASSWORD (gdmaster): the login that may create databases.
set -u
PORT=${MARIADB_PORT:-3306}
DIR=${MARIADB_DIR:-/tmp/gdmaster-mariadb}
LOGIN=${MARIADB_LOGIN:-gdmaster}
PASS=${MARIADB_PASSWORD:-gdmaster}
SOCK="$DIR/mysqld.sock"
PIDF="$DIR/mysqld.pid"

case "${1:-}" in
start)
  if ! command -v mariadbd >/dev/null && [ ! -x /usr/sbin/mariadbd ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null || exit 1
  fi
  if [ -f "$PIDF" ] && kill -0 "$(cat "$PIDF")" 2>/dev/null; then exit 0; fi
  fresh=""
  if [ ! -d "$DIR/data/mysql" ]; then
    mkdir -p "$DIR/data"
    mariadb-install-db --user=root --datadir="$DIR/data" --auth-root-authentication-method=socket >/dev/null 2>&1 || exit 1
    fresh=1
  fi
  /usr/sbin/mariadbd --user=root --datadir="$DIR/data" --bind-address=127.0.0.1 --port="$PORT" \
    --socket="$SOCK" --pid-file="$PIDF" --log-error="$DIR/error.log" --skip-log-bin \
    --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci --sql-mode=NO_ENGINE_SUBSTITUTION \
    --log-bin-trust-function-creators=1 >/dev/null 2>&1 &
  for i in $(seq 1 60); do
    mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1 && break
    sleep 0.5
  done
  mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1 || { cat "$DIR/error.log"; exit 1; }
  if [ -n "$fresh" ]; then
    mariadb --socket="$SOCK" -uroot -e "CREATE USER '$LOGIN'@'%' IDENTIFIED BY '$PASS'; GRANT ALL PRIVILEGES ON *.* TO '$LOGIN'@'%' WITH GRANT OPTION; CREATE USER '$LOGIN'@'localhost' IDENTIFIED BY '$PASS'; GRANT ALL PRIVILEGES ON *.* TO '$LOGIN'@'localhost' WITH GRANT OPTION;" || exit 1
  fi
  ;;
stop)
  if [ -f "$PIDF" ]; then
    pid=$(cat "$PIDF"); kill "$pid" 2>/dev/null
    for i in $(seq 1 60); do kill -0 "$pid" 2>/dev/null || break; sleep 0.5; done
  fi
  ;;
*) echo "usage: $0 start|stop"; exit 2 ;;
esac
