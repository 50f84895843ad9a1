#!/bin/bash
# Builds everything and runs every test assembly under Mono; prints "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build All.sln -nologo -v q || exit 1
export MONO_IOMAP=all
# The stand-ins the tests talk to: SQL Server on 127.0.0.1:1433 and the museum web endpoint on 127.0.0.1:8089.
data=$(mktemp -d)
mono stubs/SqlServer/bin/Debug/net48/SqlServerStandIn.exe "$data" YOUR_DATABASE=001_WindowsService1/src/ServiceDatabase.sql >"$data/sql.log" 2>&1 &
sqlpid=$!
(cd stubs/MuseumWeb/bin/Debug/net48 && exec mono MuseumWebStandIn.exe factures.json 8089) >"$data/web.log" 2>&1 &
webpid=$!
trap 'kill $sqlpid $webpid 2>/dev/null' EXIT
sleep 2
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472" -name xunit.console.exe | head -1)
# Under xunit, Application.StartupPath is the runner's folder, and the admin form's Execute reads
# Query\*.sql from there: run the runner from a copy with the program's Query folder beside it.
cp -r "$(dirname "$runner")" "$data/runner" && cp -r 002_ChangeAppset/src/bin/Debug/net48/Query "$data/runner/" || exit 1
runner="$data/runner/xunit.console.exe"
tests=$(ls tests/*/bin/Debug/net48/*Tests.dll)
xvfb-run -a mono "$runner" $tests -parallel none 2>&1 | tee /tmp/xunit.out
passed=0; failed=0
while read -r total errors fails skipped; do
  passed=$((passed + total - errors - fails - skipped)); failed=$((failed + errors + fails))
done < <(grep -E '^ +[A-Za-z.]+ +Total: ' /tmp/xunit.out | sed -E 's/.*Total: *([0-9]+), Errors: *([0-9]+), Failed: *([0-9]+), Skipped: *([0-9]+).*/\1 \2 \3 \4/')
grep -q 'Total:' /tmp/xunit.out || failed=$((failed + 1))
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
