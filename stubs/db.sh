#!/usr/bin/env bash
# Stand-in for the company's SQL Server: starts a MariaDB of the project's own (its own data
# folder, 127.0.0.1:3307, lower_case_table_names=1) when none answers there, and creates the
# database valririo from src/schema.sql and stubs/sample.sql the first time.
set -e
cd "$(dirname "$0")/.."
DATA=${VALRIRIO_DB_DIR:-/tmp/valririo-db}
SOCK=$DATA/mariadbd.sock
if ! mariadb-admin --socket="$SOCK" ping >/dev/null 2>&1; then
  if [ ! -d "$DATA/mysql" ]; then
    mkdir -p "$DATA"
    mariadb-install-db --no-defaults --datadir="$DATA" --user=root >/dev/null
  fi
  mariadbd --no-defaults --datadir="$DATA" --socket="$SOCK" --port=3307 --bind-address=127.0.0.1 \
    --user=root --lower-case-table-names=1 >"$DATA/mariadbd.log" 2>&1 &
  for i in $(seq 60); do mariadb-admin --socket="$SOCK" ping >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb --socket="$SOCK" -e "create user if not exists 'valririo'@'127.0.0.1' identified by 'valririo';
  grant all on *.* to 'valririo'@'127.0.0.1'"
if ! mariadb --socket="$SOCK" -e "use valririo" 2>/dev/null; then
  mariadb --socket="$SOCK" -e "create database valririo"
  cat src/schema.sql stubs/sample.sql | mariadb --socket="$SOCK" valririo
fi
