#!/bin/sh
# Starts the SQL Server stand-in (stubs/SqlServer) for the 001_Inventory program on 127.0.0.1:$PORT (default 14330,
# the port server.INI names). The databases live in $DATA (default /tmp/inventory-sqldata) and stay between runs:
# master.sql, sms001.sql, company.sql and seed.sql run only when $DATA holds no company database yet;
# tempdb.sql runs at every start, because the stand-in empties tempdb when it starts.
here=$(cd "$(dirname "$0")" && pwd)
port=${PORT:-14330}
data=${DATA:-/tmp/inventory-sqldata}
set -- --port "$port" --data "$data" --init "$here/tempdb.sql"
if [ ! -f "$data/inventory.sqlite" ]; then
  set -- "$@" --init "$here/master.sql" --init "$here/sms001.sql" --init "$here/company.sql" --init "$here/seed.sql"
fi
exec dotnet run --project "$here/../../stubs/SqlServer" -- "$@"
