#!/bin/bash
# Starts Wochenplan with its stand-ins: builds it when needed, brings up stubs/env.sh (MariaDB with
# the host's schema and data, the Thera-Pi folder, printer and host-socket listeners), points the
# TP_Pfad setting at the stand-in folder and runs the program under Mono, on $DISPLAY or in an
# Xvfb of its own. Arguments are handed to the program (e.g. -U:'name' or -multistart).
set -eu
cd "$(dirname "$0")"
RUN="${RUN:-/tmp/wochenplan-run}"; export RUN
EXE=src/bin/Debug/net48/Wochenplan.exe
dotnet build src/Wochenplan.vbproj -nologo -v q -clp:ErrorsOnly
bash stubs/env.sh start
# Points the user setting TP_Pfad at the stand-in folder: Mono keeps user settings in
# $XDG_DATA_HOME (else ~/.local/share)/Wochenplan/Wochenplan.exe_Url_<sha1 of the exe's file URL>/user.config.
python3 - "$(readlink -f "$EXE")" "$RUN/tp" <<'PY'
import hashlib, os, re, sys
exe, tp = sys.argv[1], sys.argv[2]
d = os.path.join(os.environ.get('XDG_DATA_HOME') or os.path.expanduser('~/.local/share'), 'Wochenplan/Wochenplan.exe_Url_' + hashlib.sha1(('file://' + exe).encode()).hexdigest())
p = os.path.join(d, 'user.config')
os.makedirs(d, exist_ok=True)
s = open(p, encoding='utf-8').read() if os.path.exists(p) else ''
# The section is declared in the exe.config; a user.config that declares it again can't be saved.
s = re.sub(r'\s*<configSections>.*?</configSections>', '', s, flags=re.S)
if '<Wochenplan.My.MySettings>' not in s:
    s = ('<?xml version="1.0" encoding="utf-8"?>\n<configuration>\n'
         '  <userSettings><Wochenplan.My.MySettings>\n</Wochenplan.My.MySettings></userSettings>\n</configuration>\n')
entry = '  <setting name="TP_Pfad" serializeAs="String">\n    <value>%s</value>\n  </setting>\n' % tp
if '<setting name="TP_Pfad"' in s:
    s = re.sub(r'  <setting name="TP_Pfad".*?</setting>\n', lambda m: entry, s, flags=re.S)
else:
    s = s.replace('</Wochenplan.My.MySettings>', entry + '</Wochenplan.My.MySettings>', 1)
open(p, 'w', encoding='utf-8').write(s)
PY
export MONO_IOMAP=all
# The program works with German dates and numbers, as on the practice's machines.
unset LC_ALL; export LANG=de_DE.UTF-8
if [ -n "${DISPLAY:-}" ]; then
    exec mono "$EXE" "$@"
else
    exec xvfb-run -a -s "-screen 0 1920x1080x24" mono "$EXE" "$@"
fi
