#!/usr/bin/env bash
# Builds the program and the tests, then runs the tests under Mono (in Xvfb, since tests make forms).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build -nologo -v q tests/Tests.vbproj
export MONO_IOMAP=all
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: *//')
runner="${packages%/}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
# On a machine's first start Xvfb has been seen to refuse the first run's display: the server takes clients
# without a cookie (-ac), and a run that still cannot open the display is started again. So is a run in
# which libgdiplus crashed (seen once, freeing a font); Mono can hang after such a crash, hence the timeout.
for try in 1 2 3 4 5; do
  set +e
  timeout -s KILL 300 xvfb-run -a -s "-ac -screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/Tests.dll -noshadow -parallel none 2>&1 | tee "$log"
  rc=${PIPESTATUS[0]}
  set -e
  grep -q "Could not open display\|Native Crash Reporting" "$log" || exit "$rc"
  echo "run.sh: the display could not be opened or the runtime crashed, starting again" >&2
  sleep 5
done
exit 1
