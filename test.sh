#!/usr/bin/env bash
# Builds the solution and runs every test under Mono; the last line is "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash stubs/registry/setup-registry.sh
dotnet build DocumentClient.slnx -c Debug -nologo -v q
runner="$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)"
set +e
xvfb-run -a mono "$runner" tests/bin/Debug/VelviDor.Tests.dll -noshadow -parallel none -xml /tmp/VelviDor.TestResult.xml "$@"
rc=$?
set -e
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('/tmp/VelviDor.TestResult.xml').getroot().find('assembly')
print(f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
PY
exit $rc
