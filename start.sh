#!/usr/bin/env bash
# Builds if needed, starts the Core service and Zebra printer stand-ins on loopback, then the
# Unit Master program under Mono. A display is needed (DISPLAY, or run it under xvfb-run -a).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build UnitMaster.sln -nologo -v q
data="${UNITMASTER_DATA:-$PWD/run}"
mkdir -p "$data/labels"
mono stubs/CoreService/bin/Debug/net48/CoreService.exe http://127.0.0.1:8731/core/ "$data/core-data.json" &
core=$!
mono stubs/ZebraPrinter/bin/Debug/net48/ZebraPrinter.exe 9100 "$data/labels" &
printer=$!
trap 'kill $core $printer 2>/dev/null || true' EXIT
sleep 2
MONO_IOMAP=all mono src/GalriTec.Velvalin.UnitMaster/bin/Debug/net48/GalriTecVelvalinUnitMaster.exe
