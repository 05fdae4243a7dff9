#!/usr/bin/env bash
# Starts Document Client .NET (002, VelviDor.exe) under Mono; where there is no display, under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
exe=VelviDor/bin/Debug/VelviDor.exe
[ -f "$exe" ] || dotnet build VelviDor/VelviDor.vbproj -nologo -v q
export MONO_IOMAP=all
bash stubs/registry/setup-registry.sh
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe" "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x900x24" mono "$exe" "$@"
