#!/bin/bash
# Builds every part (GARVEFEN.slnx, output in bin/) and runs the xunit tests under Mono. Each
# test project folder holds devices.txt, the simulated modules of its own device stand-in
# (stubs/device.py, LAN at GARVEFEN_TEST_LAN), started for its tests alone. Needs a display for
# the tests that make forms: without DISPLAY it starts its own Xvfb. TESTS=<project names> runs
# only those, NOBUILD=1 skips the build. Test classes run one at a time: WinForms under Mono
# is not safe to use from several threads.
set -e
cd "$(dirname "$0")/.."
ROOT=$PWD
[ -n "$NOBUILD" ] || dotnet build GARVEFEN.slnx -nologo -v q
RUN=$(mktemp -d)
PIDS=""
DEVICE=""
trap 'kill $PIDS $DEVICE 2>/dev/null; rm -rf "$RUN"' EXIT
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:97
  # -noreset: the server does not restart when the last client leaves, so the next test
  # process does not meet a server that refuses connections while it restarts.
  Xvfb $DISPLAY -screen 0 1280x1024x24 -noreset >/dev/null 2>&1 &
  PIDS="$PIDS $!"
fi
export GARVEFEN_TEST_LAN=${GARVEFEN_TEST_LAN:-127.0.0.1}
# The remote-config web server stand-in, at the Host/Port/Path of bin/httpClientConfig.xml.
python3 stubs/webserver.py --port 8090 > "$RUN/webserver.log" 2>&1 &
PIDS="$PIDS $!"
gcc -shared -fPIC -o "$RUN/ptyshim.so" stubs/ptyshim.c -ldl
export MONO_IOMAP=all MONO_REGISTRY_PATH="$RUN/reg"
# The runner runs from bin/, each test assembly in the runner's own AppDomain: an AppDomain unload
# at the end can deadlock with Mono's timer thread, and without one the program's code finds its
# data files beside the entry assembly, which is then the runner in bin/.
cp "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/"* bin/
for project in tests/*/; do
  name=$(basename "$project")
  [ -f "bin/$name.dll" ] || continue
  [ -z "$TESTS" ] || [[ " $TESTS " == *" $name "* ]] || continue
  rm -rf "$RUN/reg"
  python3 stubs/device.py --devdir "$RUN" --registry "$RUN/reg" --lan-base $GARVEFEN_TEST_LAN \
    $(cat "$project/devices.txt" 2>/dev/null) > "$RUN/device.log" &
  DEVICE=$!
  sleep 1
  (cd bin && LD_PRELOAD="$RUN/ptyshim.so" mono xunit.console.exe "$name.dll" -noshadow -appdomains denied -parallel none)
  kill $DEVICE; wait $DEVICE 2>/dev/null || true
  DEVICE=""
done
