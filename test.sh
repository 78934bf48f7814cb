#!/usr/bin/env bash
# Builds, starts what the tests need on a fresh state (start.sh), runs the VB xunit tests through Mono, stops.
set -uo pipefail
top=$(cd "$(dirname "$0")" && pwd)
bash "$top/stop.sh"
rm -rf "$(readlink -f "$top/.run/pgdata")" "$top/.run"
bash "$top/start.sh" || { bash "$top/stop.sh"; exit 1; }
dotnet test "$top/tests/PageTests.vbproj" 2>&1 | tee "$top/.run/test.log"
rc=${PIPESTATUS[0]}
bash "$top/stop.sh"
sed -nE 's/.*Failed:[[:space:]]*([0-9]+), Passed:[[:space:]]*([0-9]+).*/\2 passed, \1 failed/p' "$top/.run/test.log"
exit "$rc"
