#!/bin/bash
# Builds everything and runs every test assembly under Mono; prints "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build All.sln -nologo -v q || exit 1
export MONO_IOMAP=all
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472" -name xunit.console.exe | head -1)
tests=$(ls tests/*/bin/Debug/net48/*Tests.dll)
xvfb-run -a mono "$runner" $tests -parallel none 2>&1 | tee /tmp/xunit.out
passed=0; failed=0
while read -r total errors fails skipped; do
  passed=$((passed + total - errors - fails - skipped)); failed=$((failed + errors + fails))
done < <(grep -oP 'Total: \K\d+, Errors: \d+, Failed: \d+, Skipped: \d+' /tmp/xunit.out | grep -v GRAND | tr -d ',' | awk '{print $1, $3, $5, $7}')
[ -n "$(grep -o 'Total:' /tmp/xunit.out)" ] || failed=$((failed + 1))
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
