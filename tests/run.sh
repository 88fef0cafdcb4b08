#!/usr/bin/env bash
# Builds the program and the tests, then runs the tests under Mono (in Xvfb, since tests make forms).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build -nologo -v q tests/Tests.vbproj
export MONO_IOMAP=all
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: *//')
runner="${packages%/}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
timeout 1800 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/Tests.dll -noshadow -parallel none
