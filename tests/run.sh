#!/bin/bash
# Builds every part (GARVEFEN.slnx, output in bin/) and runs the xunit tests under Mono.
# Needs a display for the tests that make forms: without DISPLAY it starts its own Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build GARVEFEN.slnx -nologo -v q
XVFB=""
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:97
  Xvfb $DISPLAY -screen 0 1280x1024x24 >/dev/null 2>&1 &
  XVFB=$!
  sleep 1
fi
trap '[ -n "$XVFB" ] && kill $XVFB' EXIT
export MONO_IOMAP=all
RUNNER="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
cd bin
# Every test assembly, each run from bin/ where the data files and plug-ins lie.
for t in GARVEFEN.Tests.dll; do
  mono "$RUNNER" $t -noshadow
done
