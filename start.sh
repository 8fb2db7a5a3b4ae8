#!/bin/bash
# Starts the stand-ins of stubs/ and then GARVEFEN.exe from bin/ under Mono (build first:
# bash tests/run.sh, or dotnet build GARVEFEN.slnx). Arguments choose the simulated modules and
# go to stubs/device.py; the default is below. GARVEFEN_RUN names the folder for the serial
# ports, the Mono registry and the serial shim.
cd "$(dirname "$0")"
RUN=${GARVEFEN_RUN:-/tmp/garvefen}
mkdir -p "$RUN"
gcc -shared -fPIC -o "$RUN/ptyshim.so" stubs/ptyshim.c -ldl || exit 1
DEVICES=("$@")
[ ${#DEVICES[@]} -eq 0 ] && DEVICES=(--com CL32:1 --com CL30:2 --com XY99:1,XY99:3 --usb CL29 --usb ML2000 --lan RC34 --lan CL32)
python3 stubs/device.py --devdir "$RUN" --registry "$RUN/reg" --lan-base 127.0.0.1 "${DEVICES[@]}" &
DEVICE=$!
python3 stubs/webserver.py --port 8090 &
WEBSERVER=$!
trap 'kill $DEVICE $WEBSERVER' EXIT
# The LAN search sends its browse request to the stand-in instead of the broadcast address.
sed -i '/name="LanBroadcastAddress"/{n;s|<value>.*</value>|<value>127.0.0.1</value>|}' bin/GARVEFEN.exe.config
sleep 1
cd bin
MONO_IOMAP=all MONO_REGISTRY_PATH="$RUN/reg" LD_PRELOAD="$RUN/ptyshim.so" mono GARVEFEN.exe
