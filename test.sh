#!/usr/bin/env bash
# Builds EzSave, its stand-ins and its tests, and runs the tests: as root, in a private mount
# namespace (the download tests bind the instrument's serial line over /dev/ttyS0), with
# stubs/PtyModemLines preloaded, under Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/PtyModemLines/libptymodem.so stubs/PtyModemLines/ptymodem.c -ldl
export LD_PRELOAD=$PWD/stubs/PtyModemLines/libptymodem.so MONO_IOMAP=all
run=(unshare -m dotnet test tests/EzData.Tests/EzData.Tests.vbproj "$@")
if [ -n "${DISPLAY:-}" ]; then "${run[@]}"; else xvfb-run -a "${run[@]}"; fi
