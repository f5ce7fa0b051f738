#!/bin/bash
# Builds the program and its tests, runs the tests one at a time under Xvfb and prints "N passed, N failed".
cd "$(dirname "$0")/.." || exit 1
dotnet build tests/cooltimer.tests.vbproj -nologo -v q || exit 1
export ALSA_CONFIG_PATH="$PWD/stubs/asound.conf" FONTCONFIG_FILE="$PWD/stubs/fonts.conf" MONO_REGISTRY_PATH="$PWD/stubs/browser/bin/registry" MONO_IOMAP=all XDG_DATA_HOME="$(mktemp -d)"
rm -f results.xml
runner="$(find ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48 -name xunit.console.exe | head -1)"
timeout -k 10 1500 xvfb-run -a mono "$runner" tests/bin/Debug/net48/cooltimer.tests.dll -noshadow -parallel none -xml results.xml
rc=$?
python3 - <<'PY'
import xml.etree.ElementTree as E
a = E.parse("results.xml").getroot().find("assembly")
print("%s passed, %s failed" % (a.get("passed"), int(a.get("failed")) + int(a.get("errors", "0"))))
PY
exit $rc
