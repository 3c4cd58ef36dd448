#!/usr/bin/env bash
# Stands in for SQL Server: starts a private MariaDB and the TDS stand-in (Program.cs) in front of it.
#   stubs/SqlServer/start.sh           start both (each left alone if already running)
#   stubs/SqlServer/start.sh --load    also drop the agencies' databases and recreate database Amlak from Database/*.sql (name order)
#   stubs/SqlServer/start.sh --stop    stop both
# Settings: SQLSTANDIN_PORT (1433), MARIADB_PORT (3307), AMLAK_DATA (stubs/SqlServer/.data), SQLSTANDIN_LOG=1.
set -euo pipefail
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
ROOT="$(cd "$HERE/../.." && pwd)"
DATA="${AMLAK_DATA:-$HERE/.data}"
PORT="${SQLSTANDIN_PORT:-1433}"
DBPORT="${MARIADB_PORT:-3307}"
SOCK="$DATA/run/mariadb.sock"
CNF="$DATA/my.cnf"
LOAD=0; STOP=0
for a in "$@"; do
  case "$a" in
    --load) LOAD=1 ;;
    --stop) STOP=1 ;;
    *) echo "usage: $0 [--load|--stop]" >&2; exit 2 ;;
  esac
done

port_open() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
sql() { mariadb --defaults-file="$CNF" --socket="$SOCK" -uroot --default-character-set=utf8mb4 "$@"; }

if [ "$STOP" = 1 ]; then
  if [ -f "$DATA/standin.pid" ]; then kill "$(cat "$DATA/standin.pid")" 2>/dev/null || true; rm -f "$DATA/standin.pid"; fi
  if [ -S "$SOCK" ]; then mariadb-admin --socket="$SOCK" -uroot shutdown 2>/dev/null || true; fi
  echo "SQL Server stand-in and its MariaDB stopped."
  exit 0
fi

mkdir -p "$DATA/db" "$DATA/run"
cat > "$CNF" <<EOF
[mariadbd]
datadir=$DATA/db
socket=$SOCK
pid-file=$DATA/run/mariadbd.pid
port=$DBPORT
bind-address=127.0.0.1
skip-name-resolve
lower_case_table_names=1
character-set-server=utf8mb4
collation-server=utf8mb4_general_ci
log-error=$DATA/mariadb.err
[client]
default-character-set=utf8mb4
EOF

# MariaDB
if ! mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1; then
  if [ ! -d "$DATA/db/mysql" ]; then
    mariadb-install-db --defaults-file="$CNF" --user=root --auth-root-authentication-method=normal --skip-test-db >"$DATA/install.log" 2>&1 \
      || { cat "$DATA/install.log" >&2; exit 1; }
  fi
  (setsid mariadbd --defaults-file="$CNF" --user=root >/dev/null 2>&1 &)
  for _ in $(seq 1 60); do
    mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1 && break
    sleep 0.5
  done
  mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1 || { echo "MariaDB did not start; see $DATA/mariadb.err" >&2; tail -20 "$DATA/mariadb.err" >&2; exit 1; }
fi
sql -e "CREATE USER IF NOT EXISTS 'sa'@'127.0.0.1' IDENTIFIED BY 'sa'; CREATE USER IF NOT EXISTS 'sa'@'localhost' IDENTIFIED BY 'sa';
        GRANT ALL PRIVILEGES ON *.* TO 'sa'@'127.0.0.1' WITH GRANT OPTION; GRANT ALL PRIVILEGES ON *.* TO 'sa'@'localhost' WITH GRANT OPTION;"

if [ "$LOAD" = 1 ]; then
  # A fresh install: the other agencies' databases (Amlak<N>, listed in Amlak's tblCoPro) go too.
  for db in $(sql -N -e "SHOW DATABASES" | grep -E '^amlak[0-9]+$' || true); do sql -e "DROP DATABASE \`$db\`"; done
  sql -e "DROP DATABASE IF EXISTS Amlak; CREATE DATABASE Amlak;"
  shopt -s nullglob
  for f in "$ROOT"/Database/*.sql; do
    echo "loading $(basename "$f")"
    sql Amlak < "$f" || { echo "loading $f failed" >&2; exit 1; }
  done
fi

# The TDS stand-in
if port_open "$PORT"; then
  echo "Port $PORT already answers; stand-in left running."
else
  dotnet build "$HERE/SqlServer.csproj" -c Release -nologo -clp:ErrorsOnly -v q >"$DATA/build.log" 2>&1 || { cat "$DATA/build.log" >&2; exit 1; }
  nohup dotnet "$HERE/bin/Release/net10.0/SqlServerStandIn.dll" --port "$PORT" --mariadb-port "$DBPORT" \
     >"$DATA/standin.log" 2>&1 </dev/null &
  echo $! > "$DATA/standin.pid"
  for _ in $(seq 1 60); do port_open "$PORT" && break; sleep 0.5; done
  port_open "$PORT" || { echo "stand-in did not start; see $DATA/standin.log" >&2; cat "$DATA/standin.log" >&2; exit 1; }
fi
echo "SQL Server stand-in on 127.0.0.1:$PORT (MariaDB on 127.0.0.1:$DBPORT, data in $DATA)"
