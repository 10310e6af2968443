#!/usr/bin/env bash
# Builds every project of ObroTo.sln and runs the xunit tests under Mono.
# Its last line reads "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
dotnet build ObroTo.sln -nologo -v:q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
out=tests/ObroTo.Tests/bin/Debug/net48
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
log=$(mktemp)
(cd "$out" && MONO_IOMAP=all mono "$runner" ObroTo.Tests.dll -noshadow) 2>&1 | tee "$log"
total=$(grep -oE 'Total: [0-9]+' "$log" | tail -1 | grep -oE '[0-9]+' || echo 0)
failed=$(grep -oE 'Failed: [0-9]+' "$log" | tail -1 | grep -oE '[0-9]+' || echo 0)
errors=$(grep -oE 'Errors: [0-9]+' "$log" | tail -1 | grep -oE '[0-9]+' || echo 0)
failed=$((failed + errors))
echo "$((total - failed)) passed, $failed failed"
[ "$total" -gt 0 ] && [ "$failed" -eq 0 ]
