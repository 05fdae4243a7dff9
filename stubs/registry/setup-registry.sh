#!/usr/bin/env bash
# Stand-in for a value every Windows registry holds: HKLM "Software\Microsoft\Windows NT\CurrentVersion" ProductName,
# which the preview (006 modWindowVersion) reads. Mono's registry (files) gets this system's own name when it has none.
key="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/microsoft/windows nt/currentversion"
if ! grep -qs 'name="ProductName"' "$key/values.xml"; then
    name="$(. /etc/os-release 2>/dev/null; echo "${PRETTY_NAME:-$(uname -sr)}" | sed 's/&/\&amp;/g; s/</\&lt;/g')"
    mkdir -p "$key" && printf '<values>\n<value name="ProductName"\ntype="string">%s</value>\n</values>\n' "$name" > "$key/values.xml"
fi
