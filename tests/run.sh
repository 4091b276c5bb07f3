#!/usr/bin/env bash
# Builds the program, the board stand-in and the tests, then runs the tests under Mono and Xvfb.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/SwrAnalyzer.Tests.vbproj -c Release -nologo -v q || exit 1
bash stubs/build.sh || exit 1
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export HOME=$(mktemp -d) MONO_IOMAP=all SWR_STUBS="$PWD/stubs/bin" LD_PRELOAD="$PWD/stubs/bin/ptymodem.so"
# Xvfb picks a free display itself and names it once it takes connections.
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3>"$HOME/display" 2>"$HOME/xvfb.log" &
trap "kill $! 2>/dev/null" EXIT
for i in $(seq 100); do [ -s "$HOME/display" ] && break; sleep 0.1; done
export DISPLAY=:$(cat "$HOME/display")
mono "$runner" tests/bin/Release/net48/SwrAnalyzer.Tests.dll -noshadow -noappdomain -parallel none -xml "$HOME/results.xml" "$@"
rc=$?
python3 - "$HOME/results.xml" <<'PY' || rc=1
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find('assembly')
print(f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
PY
exit $rc
