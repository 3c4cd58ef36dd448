#!/usr/bin/env bash
# Stands in for the program's update server (the address MnuFindNewVersion gives CssUpdator): serves the folder
# www/ (VersionList.txt and the files it names) over HTTP on 127.0.0.1. The program reaches it through the setting
# UpdateAddress in its AppSettings.xml, e.g. http://127.0.0.1:8765/VersionList.txt
#   stubs/UpdateServer/start.sh [FOLDER]   serve FOLDER (default www/ here); settings: UPDATE_PORT (8765)
#   stubs/UpdateServer/start.sh --stop     stop it
set -euo pipefail
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PORT="${UPDATE_PORT:-8765}"
PIDFILE="/tmp/updateserver-$PORT.pid"
if [ "${1:-}" = "--stop" ]; then
  [ -f "$PIDFILE" ] && kill "$(cat "$PIDFILE")" 2>/dev/null || true; rm -f "$PIDFILE"; exit 0
fi
DIR="$(cd "${1:-$HERE/www}" && pwd)"
nohup python3 -m http.server "$PORT" --bind 127.0.0.1 --directory "$DIR" >/tmp/updateserver-$PORT.log 2>&1 </dev/null &
echo $! > "$PIDFILE"
for _ in $(seq 1 20); do (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null && break; sleep 0.25; done
echo "Update server stand-in: http://127.0.0.1:$PORT/VersionList.txt (serving $DIR)"
