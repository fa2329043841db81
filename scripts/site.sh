#!/usr/bin/env bash
# Builds and starts the web site: the SQL Server stand-in on 127.0.0.1:1433, fastcgi-mono-server4
# serving /DataBinding and /dbdemo on 127.0.0.1:9000, and nginx in front on 127.0.0.1:8080.
# Runs until it is stopped (Ctrl-C or a signal), and stops all three then.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
run=$(mktemp -d)
dotnet build "$top/stubs/SqlServer/SqlServer.csproj" -nologo -v q
dotnet build "$top/src/dbdemo/dbdemo.csproj" -nologo -v q
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
dotnet "$top/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll" &
fastcgi-mono-server4 /applications=/DataBinding:"$top/src/DataBinding",/dbdemo:"$top/src/dbdemo" \
  /socket=tcp:127.0.0.1:9000 &
nginx -c "$top/scripts/nginx.conf" -p "$run" &
echo "Site: http://127.0.0.1:8080/DataBinding/Default.aspx and http://127.0.0.1:8080/dbdemo/Form1.aspx"
wait
