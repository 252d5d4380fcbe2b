#!/bin/bash
# Builds the solution and runs every xunit test assembly under mono; prints 'N passed, N failed'.
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build MidarelSSS.sln -nologo -v q || exit 1
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
passed=0; failed=0
for dll in tests/*/bin/Debug/*.Tests.dll; do
  out=$(xvfb-run -a mono "$runner" "$dll" -nologo -noshadow 2>&1); echo "$out"
  read -r total fail skip < <(echo "$out" | sed -n 's/.*Total: \([0-9]*\), Errors: [0-9]*, Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3/p' | tail -1)
  [ -z "$total" ] && { failed=$((failed+1)); continue; }
  passed=$((passed+total-fail-skip)); failed=$((failed+fail))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
