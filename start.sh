#!/usr/bin/env bash
# Builds SyriLio and starts it under Mono, in Xvfb where there is no display, with the stand-ins
# it needs from stubs/.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/SyriLio.vbproj -nologo -v q
dotnet build stubs/WmiHost/WmiHost.vbproj -nologo -v q
# A WMI host stand-in for each sample host, on the loopback address in its file name.
for host in stubs/samples/wmi-*.txt; do
  address=$(basename "$host" .txt); address=${address#wmi-}
  mono stubs/WmiHost/bin/Debug/net48/WmiHost.exe "$address" "$PWD/$host" &
done
trap 'kill $(jobs -p) 2>/dev/null' EXIT
export MONO_IOMAP=all
export SYRILIO_NETWORK="${SYRILIO_NETWORK:-$PWD/stubs/samples/network.txt}"
cd src/bin/Debug
if [ -n "${DISPLAY:-}" ]; then mono SyriLio.exe; else xvfb-run -a -s "-screen 0 1280x900x24" mono SyriLio.exe; fi
