#!/usr/bin/env bash
# Builds the solution and runs the three test projects under Mono and Xvfb, then prints
# "N passed, N failed" from the runners' totals. Exits non-zero on any failure.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build SynergyTools.slnx -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
passed=0
failed=0
for project in tests/*/*.??proj; do
  out=$(xvfb-run -a -s "-screen 0 1600x1000x24" dotnet test "$project" --no-build -nologo 2>&1)
  echo "$out" | grep -E "^\s+(Failed|Error Message)|Passed!|Failed!|aborted|crashed" || true
  line=$(echo "$out" | grep -E "(Passed|Failed)! +- Failed: +[0-9]+, Passed: +[0-9]+" | tail -n 1)
  if [ -z "$line" ]; then
    echo "$out" | tail -n 20
    failed=$((failed + 1))
    continue
  fi
  passed=$((passed + $(echo "$line" | sed -E 's/.*Passed: +([0-9]+).*/\1/')))
  failed=$((failed + $(echo "$line" | sed -E 's/.*Failed: +([0-9]+),.*/\1/')))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
