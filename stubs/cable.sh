#!/usr/bin/env bash
# Virtual RS485 cable with the light curtain stand-in on its far end (these machines have neither an
# RS485 adapter nor a light curtain).
#   stubs/cable.sh [start]  builds the modem-line shim and the stand-in, joins /dev/ttyUSB0 (the program's
#                           end) and /tmp/lightcurtain (the device's end) with socat, starts the stand-in
#   stubs/cable.sh stop     stops both
# Mono's SerialPort needs the shim on a pty: run the program with LD_PRELOAD=stubs/modemlines/modemlines.so.
# Build output, PIDs and the stand-in's log go to $CABLE_DIR (default /tmp/gartalio_cable); the two ends can be
# named by $PROGRAM_PORT (default /dev/ttyUSB0) and $DEVICE_PORT (default /tmp/lightcurtain).
# Never touches /dev/ttyS0 or any real port.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dir=${CABLE_DIR:-/tmp/gartalio_cable}
shim=$here/modemlines/modemlines.so
exe=$dir/bin/lightcurtain/debug/lightcurtain.exe
host_end=${PROGRAM_PORT:-/dev/ttyUSB0}
device_end=${DEVICE_PORT:-/tmp/lightcurtain}
pids=$dir/pids

stop() {
    if [ -f "$pids" ]; then
        kill $(cat "$pids") 2>/dev/null || true
        for _ in $(seq 50); do kill -0 $(cat "$pids") 2>/dev/null || break; sleep 0.1; done
        rm -f "$pids"
    fi
}

case "${1:-start}" in
stop) stop ;;
start)
    stop
    mkdir -p "$dir"
    [ "$shim" -nt "$here/modemlines/modemlines.c" ] || gcc -shared -fPIC -o "$shim" "$here/modemlines/modemlines.c" -ldl
    dotnet build "$here/lightcurtain/lightcurtain.vbproj" --artifacts-path "$dir" -nologo >"$dir/build.log" 2>&1 || { cat "$dir/build.log"; exit 1; }
    for end in "$host_end" "$device_end"; do
        if [ -e "$end" ] && [ ! -L "$end" ]; then echo "cable.sh: $end exists and is no link of ours: not touched" >&2; exit 1; fi
        rm -f "$end"
    done
    nohup socat pty,raw,echo=0,link="$host_end" pty,raw,echo=0,link="$device_end" >"$dir/socat.log" 2>&1 &
    echo $! >"$pids"
    for _ in $(seq 100); do [ -L "$host_end" ] && [ -L "$device_end" ] && break; sleep 0.1; done
    [ -L "$host_end" ] && [ -L "$device_end" ] || { echo "cable.sh: socat made no links" >&2; cat "$dir/socat.log" >&2; stop; exit 1; }
    LD_PRELOAD=$shim nohup mono "$exe" "$device_end" "$here/lightcurtain/device.txt" >"$dir/lightcurtain.log" 2>&1 &
    echo $! >>"$pids"
    for _ in $(seq 100); do grep -q "^lightcurtain:" "$dir/lightcurtain.log" && break; sleep 0.1; done
    grep "^lightcurtain:" "$dir/lightcurtain.log" || { echo "cable.sh: the stand-in did not start" >&2; cat "$dir/lightcurtain.log" >&2; stop; exit 1; }
    echo "cable.sh: $host_end <-> $device_end; program side needs LD_PRELOAD=$shim"
    ;;
*) echo "usage: $0 [start|stop]" >&2; exit 2 ;;
esac
