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
rm -f "$OUT/ergebnis.xml" "$OUT/ablauf.txt"
mkdir -p "$RUN/home"
# A home of their own keeps the tests' saved settings and logs apart from the user's. The TeamCity
# lines report each test as it ends, so the count holds even when Mono breaks down while it tears
# the test domain down after the last test (it then writes no XML).
HOME="$RUN/home" timeout 1800 xvfb-run -a -s "-screen 0 1920x1080x24" mono "$RUNNER" "$OUT/Wochenplan.Tests.dll" -noshadow -parallel none -teamcity -xml "$OUT/ergebnis.xml" "$@" | tee "$OUT/ablauf.txt"
rc=${PIPESTATUS[0]}
python3 - "$OUT/ergebnis.xml" "$OUT/ablauf.txt" "$rc" <<'PY'
import os, re, sys
xml, ablauf, rc = sys.argv[1], sys.argv[2], int(sys.argv[3])
if os.path.exists(xml):
    import xml.etree.ElementTree as ET
    a = ET.parse(xml).getroot().find('assembly')
    passed, failed = int(a.get('passed')), int(a.get('failed')) + int(a.get('errors', 0))
    ok = rc == 0
else:
    text = open(ablauf, encoding='utf-8', errors='replace').read()
    started = len(re.findall(r"^##teamcity\[testStarted ", text, re.M))
    finished = len(re.findall(r"^##teamcity\[testFinished ", text, re.M))
    failed = len(re.findall(r"^##teamcity\[testFailed ", text, re.M)) + (started - finished)
    passed = finished - len(re.findall(r"^##teamcity\[testFailed ", text, re.M))
    done = started > 0 and started == finished and re.search(r"^##teamcity\[testSuiteFinished .*name='[^']*Wochenplan\.Tests\.dll'\]", text, re.M)
    ok = bool(done) and failed == 0
    if not done:
        failed = max(failed, 1)
print(f"{passed} passed, {failed} failed")
sys.exit(0 if ok and failed == 0 else 1)
PY
