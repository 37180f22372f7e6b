#!/bin/bash
# Builds DVX and runs its tests under Mono inside Xvfb with openbox (README: "Build and test").
set -e
cd "$(dirname "$0")"
dotnet build DVX.sln -nologo -v q -clp:ErrorsOnly -c Debug
RUNNER=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
T=$(mktemp -d)
mkdir -p "$T/cfg" "$T/home"
cp -r /etc/mono "$T/cfg/"
export LANG=C.UTF-8 MONO_IOMAP=all MONO_CFG_DIR="$T/cfg" HOME="$T/home"
# The command interpreter stand-in, and the tests' desktop opener that only records requests.
export PATH="$PWD/stubs/bin:$PWD/tests/stubs:$PATH" DVX_VFW_CODECS="${DVX_VFW_CODECS-XVID DIVX}"
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" sh -c "openbox >/dev/null 2>&1 & sleep 1; mono '$RUNNER' tests/bin/Debug/net48/DVX.Tests.dll -noshadow -parallel none -xml '$T/results.xml'; echo \$? > '$T/rc'"
rc=$(cat "$T/rc" 2>/dev/null || echo 1)
python3 - "$T/results.xml" <<'PY' || rc=1
import sys, xml.etree.ElementTree as E
a = E.parse(sys.argv[1]).getroot().find('assembly')
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
PY
rm -rf "$T"
exit $rc
