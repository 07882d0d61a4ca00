#!/usr/bin/env bash
# Builds the add-in, the SolidWorks stand-in, the tests and the example, then runs all the tests
# under Mono (xunit console runner, Windows Forms on a virtual X display).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/SolidWorksIxraRixUtilities.Tests.vbproj
dotnet build example/Example.vbproj
RESULTS=tests/bin/TestResults.xml
rm -f "$RESULTS"
status=0
MONO_IOMAP=all timeout "${TEST_TIMEOUT:-1800}" xvfb-run -a mono \
  "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/SolidWorksIxraRixUtilities.Tests.dll -parallel none -noshadow -xml "$RESULTS" || status=$?
python3 - "$RESULTS" <<'PY' || status=1
import sys, xml.etree.ElementTree as ET
try:
    a = ET.parse(sys.argv[1]).getroot().find("assembly")
except (OSError, ET.ParseError):
    sys.exit("the test run did not finish: no results")
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors'))} failed")
sys.exit(int(a.get('failed')) + int(a.get('errors')) > 0)
PY
exit $status
