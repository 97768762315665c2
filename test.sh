#!/usr/bin/env bash
# Builds everything (build.sh), then runs every part's xunit tests under Mono (GUI tests need a display:
# each runs under xvfb-run) and ends with one line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash build.sh || { echo "0 passed, 1 failed"; exit 1; }
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
passed=0; failed=0
for dll in */tests/bin/Debug/net48/*.Tests.dll; do
  log=$(mktemp); home=$(mktemp -d)   # the programs keep their files in My Documents, which is $HOME under Mono
  (cd "$(dirname "$dll")" && HOME=$home LANG=C.UTF-8 timeout 900 xvfb-run -a mono "$runner" "$(basename "$dll")" -noshadow -parallel none) 2>&1 | tee "$log"
  line=$(grep -E "Total: [0-9]+" "$log" | tail -n 1)
  if [ -z "$line" ]; then failed=$((failed + 1)); echo "no result from $dll"; continue; fi
  t=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<< "$line"); f=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<< "$line")
  e=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<< "$line"); s=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<< "$line")
  passed=$((passed + t - f - s)); failed=$((failed + f + e))
  rm -rf "$log" "$home"
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
