#!/usr/bin/env bash
# Builds everything and runs all tests: the site is started with scripts/site.sh (and stopped
# after), then the forms are tested under Xvfb and the pages through HTTP.
set -u
top=$(cd "$(dirname "$0")/.." && pwd)
cd "$top"
log=$(mktemp)
bash scripts/site.sh > "$log" 2>&1 &
site=$!
trap 'kill $site; wait $site' EXIT
for i in $(seq 300); do
  curl -sf -o /dev/null http://127.0.0.1:8080/DataBinding/WebForm1.aspx && break
  kill -0 $site 2>/dev/null || { cat "$log"; exit 1; }
  sleep 1
done
xvfb-run -a dotnet test tests/FormsTests/FormsTests.vbproj
forms=$?
dotnet test tests/WebTests/WebTests.csproj
web=$?
exit $((forms | web))
