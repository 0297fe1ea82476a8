#!/bin/bash
# Builds the whole solution and runs all tests under Mono, inside a virtual display (the forms need one).
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
out=$(mktemp)
xvfb-run -a dotnet test tests/Tests.vbproj 2>&1 | tee "$out"
rc=${PIPESTATUS[0]}
# The plain closing line: "N passed, N failed".
summary=$(grep -E "Failed: +[0-9]+, Passed: +[0-9]+" "$out" | tail -1)
passed=$(echo "$summary" | sed -E 's/.*Passed: +([0-9]+).*/\1/')
failed=$(echo "$summary" | sed -E 's/.*Failed: +([0-9]+),.*/\1/')
rm -f "$out"
echo "${passed:-0} passed, ${failed:-0} failed"
exit $rc
