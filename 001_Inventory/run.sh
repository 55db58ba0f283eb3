#!/bin/bash
# Starts the 001_Inventory VB program against the SQL Server stand-in (stubs/SqlServer):
#   1. builds the program (src/App.vbproj),
#   2. starts the stand-in with the schema and seed scripts of db/ through db/start-db.sh on $PORT
#      (default: a free port of 127.0.0.1; its data stays in $DATA, default /tmp/inventory-sqldata),
#   3. writes server.INI beside Inventory.exe from the shipped db/server.INI, pointing at that port,
#   4. runs Inventory.exe under Mono with LANG=en_GB.UTF-8 (its dates are dd/MM) from the exe folder
#      (the program finds server.INI and its C:\Temp1 work folder there), and stops the stand-in when it ends.
# Without a display it runs itself under xvfb-run. Log in as admin / admin.
set -e
here=$(cd "$(dirname "$0")" && pwd)
if [ -z "$DISPLAY" ]; then exec xvfb-run -a "$0" "$@"; fi
exe_dir="$here/src/bin/Debug/net48"
dotnet build "$here/src/App.vbproj" -v q -nologo >/dev/null || dotnet build "$here/src/App.vbproj" -v q -nologo
port=${PORT:-}
if [ -z "$port" ]; then
  port=14330
  while (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; do port=$((port+1)); done
fi
log=$(mktemp)
PORT=$port sh "$here/db/start-db.sh" >"$log" 2>&1 &
db=$!
stop() { pkill -P "$db" 2>/dev/null || true; kill "$db" 2>/dev/null || true; }
trap stop EXIT INT TERM
i=0
until grep -q listening "$log"; do
  if ! kill -0 "$db" 2>/dev/null || [ $i -ge 600 ]; then cat "$log" >&2; exit 1; fi
  sleep 0.5; i=$((i+1))
done
cat "$log"
sed -e "s/^server_nm=.*/server_nm=127.0.0.1,$port/" -e "s/^Fac_Server_Nm=.*/Fac_Server_Nm=127.0.0.1,$port/" \
  "$here/db/server.INI" > "$exe_dir/server.INI"
cd "$exe_dir"
LANG=en_GB.UTF-8 mono Inventory.exe "$@"
