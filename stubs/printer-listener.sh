#!/usr/bin/env bash
# Stand-in for the ESC/POS receipt printers (started by stubs/env.sh; runs in the foreground).
#   printer-listener.sh net PORT FILE   network printer: TCP listener on 127.0.0.1:PORT, every byte
#                                       received (any number of connections) is appended to FILE
#   printer-listener.sh serial LINK FILE  serial printer: a pseudo terminal whose device is the
#                                       symlink LINK (the program opens LINK as its serial port);
#                                       every byte written to it is appended to FILE
set -euo pipefail
case "${1:-}" in
    net)
        exec socat -u "TCP-LISTEN:$2,bind=127.0.0.1,reuseaddr,fork" "OPEN:$3,creat,append"
        ;;
    serial)
        # raw,echo=0: bytes pass unchanged; ignoreeof: the pty stays open when the program closes it
        exec socat -u "PTY,link=$2,raw,echo=0,ignoreeof" "OPEN:$3,creat,append"
        ;;
    *)
        echo "usage: $0 net PORT FILE | serial LINK FILE" >&2
        exit 2
        ;;
esac
