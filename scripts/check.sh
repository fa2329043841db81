#!/usr/bin/env bash
# Builds everything and runs all tests: the forms under Xvfb, then the pages through HTTP against
# the site, which this starts with scripts/site.sh and stops after.
set -u
top=$(cd "$(dirname "$0")/.." && pwd)
cd "$top"
log=$(mktemp)
bash scripts/site.sh > "$log" 2>&1 &
site=$!
trap 'kill $site; wait $site' EXIT
xvfb-run -a dotnet test tests/FormsTests/FormsTests.vbproj
forms=$?
for i in $(seq 120); do
  curl -sf -o /dev/null http://127.0.0.1:8080/DataBinding/WebForm1.aspx && break
  kill -0 $site 2>/dev/null || { cat "$log"; exit 1; }
  sleep 1
done
dotnet test tests/WebTests/WebTests.csproj
web=$?
exit $((forms | web))
