#!/usr/bin/env bash
# Starts Document Client .NET (002, VelviDor.exe) under Mono; where there is no display, under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
exe=002_VelviDor/src/bin/Debug/VelviDor.exe
[ -f "$exe" ] || dotnet build 002_VelviDor/src/VelviDor.vbproj -nologo -v q
export MONO_IOMAP=all
# Windows always has HKLM ProductName (the preview reads it): Mono's registry gets this system's own name.
key="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/microsoft/windows nt/currentversion"
if ! grep -qs 'name="ProductName"' "$key/values.xml"; then
    name="$(. /etc/os-release 2>/dev/null; echo "${PRETTY_NAME:-$(uname -sr)}" | sed 's/&/\&amp;/g; s/</\&lt;/g')"
    mkdir -p "$key" && printf '<values>\n<value name="ProductName"\ntype="string">%s</value>\n</values>\n' "$name" > "$key/values.xml"
fi
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe" "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x900x24" mono "$exe" "$@"
