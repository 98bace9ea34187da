#!/bin/bash
# Builds, starts the database (schema and seed reloaded) and the site in the background, runs the tests, and
# stops what it started. Fails when a test fails.
set -e
cd "$(dirname "$0")"
export SITE_URL=http://127.0.0.1:${PORT:-8080}
mkdir -p .run
dotnet build tests/Tests.vbproj -nologo -v q
RESET_DB=1 bash start.sh > .run/start.log 2>&1 &
site=$!
trap 'kill $site; wait $site || true' EXIT
for i in $(seq 120); do
    curl -sf -o /dev/null "$SITE_URL/SignIn.aspx" && break
    kill -0 $site 2>/dev/null && [ "$i" -lt 120 ] || { cat .run/start.log; exit 1; }
    sleep 1
done
status=0
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe tests/bin/Tests.dll -noshadow || status=$?
exit $status
