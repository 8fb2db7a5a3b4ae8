#!/bin/bash
# Builds every part (GARVEFEN.slnx, output in bin/) and runs the xunit tests under Mono, with
# the stand-ins of stubs/ that they talk to. Needs a display for the tests that make forms:
# without DISPLAY it starts its own Xvfb.
set -e
cd "$(dirname "$0")/.."
ROOT=$PWD
dotnet build GARVEFEN.slnx -nologo -v q
RUN=$(mktemp -d)
PIDS=""
trap 'kill $PIDS 2>/dev/null; rm -rf "$RUN"' EXIT
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:97
  Xvfb $DISPLAY -screen 0 1280x1024x24 >/dev/null 2>&1 &
  PIDS="$PIDS $!"
fi
# The simulated modules: two DUMMY stations on a serial line, an unknown model on USB and two
# on LAN (GARVEFEN_TEST_LAN is the address of the first; the tests broadcast to it).
export GARVEFEN_TEST_LAN=${GARVEFEN_TEST_LAN:-127.0.0.1}
gcc -shared -fPIC -o "$RUN/ptyshim.so" stubs/ptyshim.c -ldl
python3 stubs/device.py --devdir "$RUN" --registry "$RUN/reg" --lan-base $GARVEFEN_TEST_LAN \
  --com DUMMY:1,DUMMY:2 --usb XY99 --lan XY99 --lan XY99 > "$RUN/device.log" &
PIDS="$PIDS $!"
sleep 1
export MONO_IOMAP=all MONO_REGISTRY_PATH="$RUN/reg"
RUNNER="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
cd bin
# Every test assembly, each run from bin/ where the data files and plug-ins lie.
for t in GARVEFEN.Tests.dll; do
  LD_PRELOAD="$RUN/ptyshim.so" mono "$RUNNER" $t -noshadow
done
