#!/usr/bin/env bash
# Builds SyriLio and starts it under Mono, in Xvfb where there is no display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/SyriLio.vbproj -nologo -v q
export MONO_IOMAP=all
export SYRILIO_NETWORK="${SYRILIO_NETWORK:-$PWD/stubs/samples/network.txt}"
cd src/bin/Debug
if [ -n "${DISPLAY:-}" ]; then exec mono SyriLio.exe; else exec xvfb-run -a -s "-screen 0 1280x900x24" mono SyriLio.exe; fi
