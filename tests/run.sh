#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
# Mono's file dialog starts in the Desktop folder and refuses every path where it is missing.
mkdir -p "$HOME/Desktop"
dotnet build ZalviTor.Tests.vbproj -nologo -v q
runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe)
status=0
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono --debug "$runner" bin/Debug/net48/ZalviTor.Tests.dll -xml bin/results.xml || status=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse("bin/results.xml").getroot().find("assembly")
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors'))} failed, {a.get('skipped')} skipped")
PY
exit $status
