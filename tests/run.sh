#!/bin/bash
# Builds the program and its tests, brings up the stand-ins (stubs/env.sh) and runs the xunit
# tests under Mono inside Xvfb. Ends with the line "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
# The program works with German dates and numbers, as on the practice's machines.
unset LC_ALL; export LANG=de_DE.UTF-8
# The tests' own stand-ins, apart from a running start.sh environment (and from a system MariaDB).
export RUN="${RUN:-/tmp/wochenplan-test}" WP_DB_PORT="${WP_DB_PORT:-3316}"
export WP_PRINTER_PORT="${WP_PRINTER_PORT:-9116}" WP_HOST_SOCKET_PORT="${WP_HOST_SOCKET_PORT:-6116}"
dotnet build tests/Wochenplan.Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
# Fresh stand-ins for every run: the tests change their data and folder.
bash stubs/env.sh reset >/dev/null || { echo "stand-ins did not start"; exit 1; }
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net4*/xunit.console.exe | tail -1)
OUT=tests/bin/Debug/net48
rm -f "$OUT/ergebnis.xml"
mkdir -p "$RUN/home"
# A home of their own keeps the tests' saved settings and logs apart from the user's.
HOME="$RUN/home" timeout 1800 xvfb-run -a -s "-screen 0 1920x1080x24" mono "$RUNNER" "$OUT/Wochenplan.Tests.dll" -noshadow -parallel none -xml "$OUT/ergebnis.xml" "$@"
rc=$?
if [ -f "$OUT/ergebnis.xml" ]; then
    python3 - "$OUT/ergebnis.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find('assembly')
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
PY
else
    echo "0 passed, 1 failed"; rc=1
fi
exit $rc
