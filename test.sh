#!/usr/bin/env bash
# Builds the whole solution and runs every test project under Mono.
# Needs Mono, Xvfb (DISPLAY set) and MariaDB running: .ci/run installs and starts them.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build BackEnd.slnx
passed=0; failed=0; status=0
for t in $(grep -oE 'tests/[^"]*\.Tests\.vbproj' BackEnd.slnx); do
  out=$(mktemp)
  dotnet test "$t" --no-build 2>&1 | tee "$out" || status=1
  p=$(grep -oE 'Passed: +[0-9]+' "$out" | grep -oE '[0-9]+' | paste -sd+ | bc || true)
  f=$(grep -oE 'Failed: +[0-9]+' "$out" | grep -oE '[0-9]+' | paste -sd+ | bc || true)
  passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0}))
done
echo "tests: $passed passed, $failed failed"
exit $status
