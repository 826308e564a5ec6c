#!/usr/bin/env bash
# Stand-in for the library's SQL Server: starts a private MariaDB on 127.0.0.1:3307 (unless it already answers)
# and reloads stubs/schema.sql, so that every run starts from the same rows.
set -e
PATH=$PATH:/usr/sbin
here=$(cd "$(dirname "$0")" && pwd)
dir=${STANDIN_DB_DIR:-/tmp/edmdravono-mariadb}
sock=$dir/mariadb.sock
ask() { mariadb --no-defaults -uroot --socket="$sock" "$@"; }
if ! ask -e 'select 1' >/dev/null 2>&1; then
  mkdir -p "$dir"
  [ -d "$dir/data/mysql" ] || mariadb-install-db --no-defaults --datadir="$dir/data" --user=root \
    --auth-root-authentication-method=normal >"$dir/install.log" 2>&1
  mariadbd --no-defaults --datadir="$dir/data" --port=3307 --bind-address=127.0.0.1 --socket="$sock" \
    --pid-file="$dir/mariadb.pid" --user=root --character-set-server=utf8mb4 --collation-server=utf8mb4_unicode_ci \
    --old-mode=UTF8_IS_UTF8MB3,NO_NULL_COLLATION_IDS >"$dir/mariadb.log" 2>&1 &
  for _ in $(seq 60); do ask -e 'select 1' >/dev/null 2>&1 && break; sleep 1; done
fi
ask < "$here/schema.sql"
