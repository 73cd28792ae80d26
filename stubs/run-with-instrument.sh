#!/usr/bin/env bash
# Stand-in set-up for a machine with no EDM: starts EzSave with the instrument stand-in on a serial
# line. A socat pair of pseudo-terminals; the instrument (EdmStandIn) on one end; EzSave, through
# SerialLauncher with PtyModemLines preloaded, in a private mount namespace where the other end is
# bound over /dev/ttyS0 (so the port list holds the instrument's port and no dead one), under Xvfb
# when there is no display. Needs root. The instrument reads this script's standard input: an
# EDM700-type sends its dump for each line (STEP). It stops when EzSave ends.
#   bash stubs/run-with-instrument.sh [instrument options] FLIGHT.csv ...
set -euo pipefail
stubs=$(cd "$(dirname "$0")" && pwd)
dotnet build -v q "$stubs/SerialLauncher/SerialLauncher.vbproj" >/dev/null
dotnet build -v q "$stubs/EdmStandIn/EdmStandIn.vbproj" >/dev/null
gcc -shared -fPIC -o "$stubs/PtyModemLines/libptymodem.so" "$stubs/PtyModemLines/ptymodem.c" -ldl
export LD_PRELOAD=$stubs/PtyModemLines/libptymodem.so MONO_IOMAP=all
line=$(mktemp -d)
socat pty,raw,echo=0,link="$line/edm" pty,raw,echo=0,link="$line/ezsave" &
socat=$!
trap 'kill $socat ${edm:-} 2>/dev/null; rm -rf "$line"' EXIT
until [ -e "$line/edm" ] && [ -e "$line/ezsave" ]; do sleep 0.1; done
exec 3<&0
mono "$stubs/EdmStandIn/bin/Debug/net48/EdmStandIn.exe" --port "$line/edm" "$@" <&3 &
edm=$!
ezsave=(unshare -m sh -c 'mount --bind "$0" /dev/ttyS0 && exec "$@"' "$line/ezsave"
        mono "$stubs/SerialLauncher/bin/Debug/net48/SerialLauncher.exe")
if [ -n "${DISPLAY:-}" ]; then "${ezsave[@]}"; else xvfb-run -a "${ezsave[@]}"; fi
