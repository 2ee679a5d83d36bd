#!/usr/bin/env bash
# Stand-in for the host program's socket (it receives the marked patient's id from
# SocketTP_patID_setzen). Started by stubs/env.sh; runs in the foreground.
#   host-socket-listener.sh PORT FILE   TCP listener on 127.0.0.1:PORT; the text received on each
#                                       connection is appended to FILE as one line
set -euo pipefail
if [ "${1:-}" = "--message" ]; then
    # one connection: read everything the client sent, log it as one line
    message="$(cat)"
    printf '%s\n' "$message" >> "$2"
    exit 0
fi
if [ $# -ne 2 ]; then
    echo "usage: $0 PORT FILE" >&2
    exit 2
fi
self="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)/$(basename "${BASH_SOURCE[0]}")"
exec socat -u "TCP-LISTEN:$1,bind=127.0.0.1,reuseaddr,fork" "EXEC:bash $self --message $2"
