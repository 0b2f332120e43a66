#!/usr/bin/env bash
# Starts the program with the virtual RS485 cable and the light curtain stand-in on its far end
# (stubs/cable.sh); the program's saved port is the cable's end, /dev/ttyUSB0. Without a display
# the window opens under xvfb-run. Closing the program stops the cable and the stand-in.
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$root/src/GartaLio.vbproj" -nologo -v q
trap 'bash "$root/stubs/cable.sh" stop' EXIT
bash "$root/stubs/cable.sh" start
run=(mono "$root/src/bin/Debug/net48/GartaLio.exe")
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a "${run[@]}")
LD_PRELOAD="$root/stubs/modemlines/modemlines.so" MONO_IOMAP=all "${run[@]}"
