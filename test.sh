#!/usr/bin/env bash
# Builds EzSave, its stand-ins and its tests, and runs the tests, under Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
run=(dotnet test tests/EzData.Tests/EzData.Tests.vbproj)
if [ -n "${DISPLAY:-}" ]; then "${run[@]}"; else xvfb-run -a "${run[@]}"; fi
