#!/usr/bin/env bash
# Stand-in for SQL Server: starts a local PostgreSQL and the TDS stand-in (stubs/SqlServer) in front of it.
#   db.sh start [DIR]     own PostgreSQL cluster in DIR (default /tmp/stock-pg) unless $PGHOST/$PGPORT answers,
#                         then builds the stand-in and runs it on 127.0.0.1:${SQLSERVER_PORT:-1433}
#   db.sh load SQLFILE [DB]   fresh database DB (default Stock) loaded from SQLFILE (T-SQL, batches split at GO)
#   db.sh stop [DIR]      stops the stand-in and the own cluster
# Works as root (postgres runs as the `postgres` user through runuser) or as any other user.
set -euo pipefail
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
CMD="${1:-}"; shift || true
DIR="${STOCK_PG_DIR:-/tmp/stock-pg}"
if [ "$CMD" != load ] && [ -n "${1:-}" ]; then DIR="$1"; fi
PORT="${SQLSERVER_PORT:-1433}"
DLL="$HERE/bin/Release/net10.0/SqlServer.dll"
PGBIN="$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V | tail -1)"
[ -n "$PGBIN" ] || PGBIN="$(dirname "$(command -v pg_ctl || echo /usr/bin/pg_ctl)")"

asdb() { # run a postgres tool as the cluster's owner
  if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi
}
answers() { "$PGBIN/pg_isready" -q -h "$1" -p "$2" >/dev/null 2>&1; }

start() {
  mkdir -p "$DIR"
  if [ -n "${PGHOST:-}" ] && answers "$PGHOST" "${PGPORT:-5432}"; then
    echo "PGHOST=$PGHOST PGPORT=${PGPORT:-5432} PGUSER=${PGUSER:-postgres}" > "$DIR/pg.env"
  else
    local data="$DIR/data" pgport="${STOCK_PG_PORT:-54329}"
    if [ "$(id -u)" = 0 ]; then chown postgres "$DIR"; fi
    if [ ! -f "$data/PG_VERSION" ]; then
      asdb "$PGBIN/initdb" -D "$data" -U postgres -A trust -E UTF8 --locale=C.UTF-8 >"$DIR/initdb.log" 2>&1 \
        || { cat "$DIR/initdb.log"; exit 1; }
    fi
    if ! answers "$DIR" "$pgport"; then
      asdb "$PGBIN/pg_ctl" -D "$data" -l "$DIR/postgres.log" -w -t 60 \
        -o "-c listen_addresses='' -c unix_socket_directories='$DIR' -p $pgport -c fsync=off" start >/dev/null
    fi
    echo "PGHOST=$DIR PGPORT=$pgport PGUSER=postgres" > "$DIR/pg.env"
  fi
  dotnet build -c Release -v q -nologo "$HERE/SqlServer.vbproj" >"$DIR/build.log" 2>&1 || { cat "$DIR/build.log"; exit 1; }
  if [ -f "$DIR/sqlserver.pid" ] && kill -0 "$(cat "$DIR/sqlserver.pid")" 2>/dev/null; then
    kill "$(cat "$DIR/sqlserver.pid")"; sleep 1
  fi
  (set -a; . "$DIR/pg.env"; set +a; nohup dotnet "$DLL" --port "$PORT" >"$DIR/sqlserver.log" 2>&1 & echo $! >"$DIR/sqlserver.pid")
  for _ in $(seq 1 100); do
    if (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; then echo "SQL Server stand-in on 127.0.0.1:$PORT ($(cat "$DIR/pg.env"))"; return 0; fi
    kill -0 "$(cat "$DIR/sqlserver.pid")" 2>/dev/null || break
    sleep 0.2
  done
  cat "$DIR/sqlserver.log"; echo "stand-in did not start" >&2; exit 1
}

load() {
  local file="${1:?usage: db.sh load SQLFILE [DB]}" db="${2:-Stock}"
  [ -f "$DIR/pg.env" ] || { echo "run db.sh start first" >&2; exit 1; }
  (set -a; . "$DIR/pg.env"; set +a; dotnet "$DLL" --load "$(realpath "$file")" --database "$db")
}

stop() {
  if [ -f "$DIR/sqlserver.pid" ]; then kill "$(cat "$DIR/sqlserver.pid")" 2>/dev/null || true; rm -f "$DIR/sqlserver.pid"; fi
  if [ -f "$DIR/data/PG_VERSION" ]; then asdb "$PGBIN/pg_ctl" -D "$DIR/data" -m fast stop >/dev/null 2>&1 || true; fi
}

case "$CMD" in
  start) start ;;
  load) load "$@" ;;
  stop) stop ;;
  *) echo "usage: db.sh start [DIR] | load SQLFILE [DB] | stop [DIR]" >&2; exit 2 ;;
esac
