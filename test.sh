#!/usr/bin/env bash
# Builds the program and its tests, starts the stand-ins the tests talk to, runs the tests under
# mono, and stops the stand-ins again.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/RFIDLabelGenerator.Tests.vbproj -c Release -nologo -v q
. stubs/services.sh
start_services
trap stop_services EXIT
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
cd tests/bin/Release/net48
xvfb-run -a mono "$runner" RFIDLabelGenerator.Tests.dll -parallel none -xml ../results.xml
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('../results.xml').getroot().find('assembly')
print(f"xunit: {a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
PY
