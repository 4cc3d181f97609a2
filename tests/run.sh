#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono, on a private Xvfb display
# when no DISPLAY is set.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Conceal.Tests -nologo -v q || exit 1
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  trap 'kill $xvfb' EXIT
  export DISPLAY=:97
  sleep 2
fi
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=$(mktemp)
mono "$runner" tests/Conceal.Tests/bin/Debug/net48/Conceal.Tests.dll "$@" | tee "$out"
rc=${PIPESTATUS[0]}
# xunit's summary "Total: T, Errors: E, Failed: F, Skipped: S" as a plain closing line
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$out" |
  while read -r t e f s; do echo "xunit: $((t - e - f - s)) passed, $((e + f)) failed, $s skipped"; done
exit "$rc"
