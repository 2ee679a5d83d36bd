#!/bin/bash
# Builds the program and its tests, brings up the stand-ins (stubs/env.sh) and runs the xunit
# tests under Mono inside Xvfb. Ends with the line "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
# The tests have two UI threads; Mono's X input method (XIM) is not safe for that: creating a window's
# input context on one while the other filters events crashed Mono natively. The tests type no text
# through X, so it is switched off for them.
export MONO_WINFORMS_XIM_STYLE=disabled
# The program works with German dates and numbers, as on the practice's machines.
unset LC_ALL; export LANG=de_DE.UTF-8
# The tests' own stand-ins, apart from a running start.sh environment (and from a system MariaDB).
export RUN="${RUN:-/tmp/wochenplan-test}" WP_DB_PORT="${WP_DB_PORT:-3316}"
export WP_PRINTER_PORT="${WP_PRINTER_PORT:-9116}" WP_HOST_SOCKET_PORT="${WP_HOST_SOCKET_PORT:-6116}"
dotnet build tests/Wochenplan.Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
# Whatever the end, the stand-ins this run starts are stopped again.
trap 'bash stubs/env.sh stop >/dev/null 2>&1' EXIT
# Fresh stand-ins for every run: the tests change their data and folder.
bash stubs/env.sh reset >/dev/null || { echo "stand-ins did not start"; exit 1; }
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net4*/xunit.console.exe | tail -1)
OUT=tests/bin/Debug/net48
rm -f "$OUT/ablauf.txt"
mkdir -p "$RUN/home"
# A home of their own keeps the tests' saved settings and logs apart from the user's. The count
# comes from the TeamCity lines, written as each test ends: it holds even when Mono breaks down
# while it tears the test domain down after the last test (its XML report then stays empty).
HOME="$RUN/home" timeout 1800 xvfb-run -a -s "-screen 0 1920x1080x24" mono "$RUNNER" "$OUT/Wochenplan.Tests.dll" -noshadow -parallel none -teamcity "$@" | tee "$OUT/ablauf.txt"
python3 - "$OUT/ablauf.txt" <<'PY'
import re, sys
text = open(sys.argv[1], encoding='utf-8', errors='replace').read()
started = re.findall(r"^##teamcity\[testStarted .*name='([^']*)'", text, re.M)
finished = len(re.findall(r"^##teamcity\[testFinished ", text, re.M))
failures = re.findall(r"^##teamcity\[testFailed .*", text, re.M)
passed, failed = finished - len(failures), len(failures) + len(started) - finished
done = started and len(started) == finished and re.search(r"^##teamcity\[testSuiteFinished .*name='[^']*Wochenplan\.Tests\.dll'\]", text, re.M)
if not done:
    failed = max(failed, 1)
    print("Mono broke off in", started[-1] if started else "the start")
# The failures once more at the end, where a shortened CI log still shows them.
for line in failures:
    name, details = re.search(r" name='([^']*)'", line), re.search(r" details='([^']{0,300})", line)
    print("FAILED", name and name.group(1), "-", details and details.group(1).replace("|n", " "))
print(f"{passed} passed, {failed} failed")
sys.exit(0 if done and failed == 0 else 1)
PY
