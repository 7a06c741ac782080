#!/usr/bin/env bash
# Stand-in for the licence database server: a private MariaDB (Debian's mariadb-server) on
# 127.0.0.1:3306 with a throwaway data folder and the schema of src/lcdata.sql. It holds no
# codes, so every activation is refused. Usage: stubs/licence-db.sh start | stop
set -euo pipefail
dir=${LICENCE_DB_DIR:-/tmp/imgcombine-licence-db}
case "${1:-}" in
start)
    rm -rf "$dir" && mkdir -p "$dir"
    mariadb-install-db --no-defaults --user=root --datadir="$dir/data" --skip-test-db >"$dir/install.log" 2>&1
    mariadbd --no-defaults --user=root --datadir="$dir/data" --socket="$dir/sock" --pid-file="$dir/pid" \
        --bind-address=127.0.0.1 --port=3306 --skip-grant-tables --old-mode=NO_NULL_COLLATION_IDS \
        >"$dir/server.log" 2>&1 &
    for _ in $(seq 60); do
        mariadb --socket="$dir/sock" -e "SELECT 1" >/dev/null 2>&1 && break
        sleep 0.5
    done
    mariadb --socket="$dir/sock" <"$(dirname "$0")/../src/lcdata.sql"
    ;;
stop)
    [ -f "$dir/pid" ] && kill "$(cat "$dir/pid")" && while [ -f "$dir/pid" ]; do sleep 0.2; done
    ;;
*)
    echo "usage: $0 start | stop" >&2
    exit 2
    ;;
esac
