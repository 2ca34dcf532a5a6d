#!/usr/bin/env bash
# Stand-in for the serial device and its adapter (this machine has no serial hardware): socat
# makes a pseudo-terminal pair, one end linked as /dev/ttyUSB0 for the program, the other at
# $SERIAL_DEVICE (default /tmp/maxitester-device) where a test or a person plays the device.
# Runs the given command with ptyshim.so preloaded, then stops socat.
# Usage: stubs/serial-device.sh COMMAND [ARGS...]
set -eu
here=$(cd "$(dirname "$0")" && pwd)
export SERIAL_DEVICE=${SERIAL_DEVICE:-/tmp/maxitester-device}
shim=$here/build/ptyshim.so
if [ ! -f "$shim" ] || [ "$here/ptyshim.c" -nt "$shim" ]; then
    mkdir -p "$here/build"
    gcc -shared -fPIC -O2 -o "$shim" "$here/ptyshim.c" -ldl
fi
[ -L /dev/ttyUSB0 ] && rm -f /dev/ttyUSB0   # a link left by an earlier run, never a real port
rm -f "$SERIAL_DEVICE"
socat pty,raw,echo=0,link=/dev/ttyUSB0 pty,raw,echo=0,link="$SERIAL_DEVICE" &
socat_pid=$!
trap 'kill $socat_pid 2>/dev/null || true' EXIT
for _ in $(seq 50); do
    [ -e /dev/ttyUSB0 ] && [ -e "$SERIAL_DEVICE" ] && break
    sleep 0.1
done
echo "Serial device end: $SERIAL_DEVICE" >&2
LD_PRELOAD=$shim${LD_PRELOAD:+:$LD_PRELOAD} "$@"
