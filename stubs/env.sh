#!/usr/bin/env bash
# Stand-in environment for the program's outside world (host database, host folder, printers, host
# socket). Starts, idempotently and as the current user:
#   * a private MariaDB server (datadir, socket and logs under $RUN, TCP 127.0.0.1:$WP_DB_PORT) and,
#     when missing, the database `wochenplan` (stubs/db/schema.sql + seed.sql + benutzer.sql) and its user
#     (stubs/db/users.sql);
#   * the host folder: a copy of stubs/tp at $RUN/tp (what My.Settings.TP_Pfad points at);
#   * the ESC/POS network printer: TCP listener 127.0.0.1:$WP_PRINTER_PORT appending every byte to
#     $RUN/printer-net.bin;
#   * the ESC/POS serial printer: a pty whose device the program opens ($RUN/ttyWP0); every byte
#     written to it is appended to $RUN/printer-serial.bin;
#   * the host socket: TCP listener 127.0.0.1:$WP_HOST_SOCKET_PORT, each connection's message is
#     appended as one line to $RUN/host-socket.log;
#   * the page printer: CUPS (cupsd, started only when no scheduler runs) with the cups-pdf queue PDF
#     as default printer; the PDFs land in cups-pdf's Out folder (/etc/cups/cups-pdf.conf, by default
#     ${HOME}/PDF of the user who prints, HOME as in /etc/passwd, e.g. /root/PDF).
# Usage: stubs/env.sh [start|stop|status|reseed|reset]
#   start   (default) start what is not running, create what is missing, print the paths
#   stop    stop everything this script started (by the ids in $RUN/pids)
#   status  show what runs
#   reseed  drop and reload the database (the seed is relative to the day it is loaded)
#   reset   stop, remove $RUN, start again
# Needs: mariadb-server (mariadbd, mariadb-install-db, mariadb client), socat, cups, printer-driver-cups-pdf.
set -euo pipefail

STUBS="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
RUN="${RUN:-/tmp/wochenplan-run}"
WP_DB_PORT="${WP_DB_PORT:-3306}"
WP_PRINTER_PORT="${WP_PRINTER_PORT:-9100}"
WP_HOST_SOCKET_PORT="${WP_HOST_SOCKET_PORT:-6100}"
DB_NAME=wochenplan
DB_USER=wochenplan
DB_PASSWORD=wochenplan_pw
MANDANT_IK=123456789

PIDS="$RUN/pids"
DATADIR="$RUN/mysql"
SOCK="$RUN/mysqld.sock"
ME="$(id -un)"

running() { # running NAME -> 0 when the process recorded for NAME is alive
    local f="$PIDS/$1.pid"
    [ -f "$f" ] && kill -0 "$(cat "$f")" 2>/dev/null
}

start_bg() { # start_bg NAME COMMAND... -> runs COMMAND in the background, records its id
    local name="$1"; shift
    if running "$name"; then return 0; fi
    setsid "$@" >>"$RUN/$name.out" 2>&1 < /dev/null &
    echo $! > "$PIDS/$name.pid"
}

sql_root() { mariadb --no-defaults --socket="$SOCK" -u "$ME" "$@"; }

start_db() {
    # A temporary folder of its own: a server that starts in /tmp removes another's temporary tables.
    mkdir -p "$RUN/tmp"
    if [ ! -d "$DATADIR/mysql" ]; then
        mkdir -p "$DATADIR"
        mariadb-install-db --no-defaults --user="$ME" --datadir="$DATADIR" --tmpdir="$RUN/tmp" --skip-test-db \
            >"$RUN/mariadb-install-db.log" 2>&1 || { cat "$RUN/mariadb-install-db.log" >&2; exit 1; }
    fi
    if ! running mariadb; then
        start_bg mariadb mariadbd --no-defaults --user="$ME" --datadir="$DATADIR" --tmpdir="$RUN/tmp" \
            --socket="$SOCK" --port="$WP_DB_PORT" --bind-address=127.0.0.1 \
            --pid-file="$RUN/mysqld.pid" --log-error="$RUN/mysqld.err" \
            --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci
    fi
    local i
    for i in $(seq 1 120); do
        if mariadb-admin --no-defaults --socket="$SOCK" -u "$ME" ping >/dev/null 2>&1; then break; fi
        if ! running mariadb; then echo "MariaDB did not start, see $RUN/mysqld.err" >&2; exit 1; fi
        sleep 0.5
    done
    mariadb-admin --no-defaults --socket="$SOCK" -u "$ME" ping >/dev/null
    if [ -z "$(sql_root -N -e "SELECT SCHEMA_NAME FROM information_schema.SCHEMATA WHERE SCHEMA_NAME='$DB_NAME'")" ]; then
        load_db
    fi
    sql_root < "$STUBS/db/users.sql"
}

load_db() {
    sql_root -e "DROP DATABASE IF EXISTS \`$DB_NAME\`; CREATE DATABASE \`$DB_NAME\` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci"
    sql_root "$DB_NAME" < "$STUBS/db/schema.sql"
    sql_root "$DB_NAME" < "$STUBS/db/seed.sql"
    sql_root "$DB_NAME" < "$STUBS/db/benutzer.sql"
}

start_tp() {
    if [ ! -d "$RUN/tp" ]; then
        cp -a "$STUBS/tp" "$RUN/tp"
        mkdir -p "$RUN/tp/terminlisten/$MANDANT_IK"
        sed -i "s|@TP@|$RUN/tp|g; s|^SocketPort=.*|SocketPort=$WP_HOST_SOCKET_PORT|" "$RUN/tp/ini/$MANDANT_IK/wochenplan.ini"
        sed -i "s|^DBPort1=.*|DBPort1=$WP_DB_PORT|" "$RUN/tp/ini/$MANDANT_IK/rehajava.ini"
    fi
}

start_listeners() {
    touch "$RUN/printer-net.bin" "$RUN/printer-serial.bin" "$RUN/host-socket.log"
    start_bg printer-net bash "$STUBS/printer-listener.sh" net "$WP_PRINTER_PORT" "$RUN/printer-net.bin"
    start_bg printer-serial bash "$STUBS/printer-listener.sh" serial "$RUN/ttyWP0" "$RUN/printer-serial.bin"
    start_bg host-socket bash "$STUBS/host-socket-listener.sh" "$WP_HOST_SOCKET_PORT" "$RUN/host-socket.log"
    local i
    for i in $(seq 1 50); do
        [ -e "$RUN/ttyWP0" ] && break
        sleep 0.1
    done
}

cups_running() { LC_ALL=C lpstat -r 2>/dev/null | grep -q "is running"; }

start_cups() {
    if ! cups_running; then start_bg cups cupsd -f; fi
    local i
    for i in $(seq 1 50); do
        cups_running && break
        sleep 0.1
    done
    # lpadmin warns on stderr that printer drivers are deprecated: the warnings go to the log.
    { lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd && lpadmin -d PDF; } 2>>"$RUN/cups.out" ||
        { echo "CUPS queue PDF could not be set up, see $RUN/cups.out" >&2; exit 1; }
}

print_paths() {
    cat <<EOF
RUN=$RUN
TP_Pfad (My.Settings.TP_Pfad)=$RUN/tp   mandant IK=$MANDANT_IK
MariaDB: 127.0.0.1:$WP_DB_PORT socket $SOCK  database $DB_NAME  user $DB_USER  password $DB_PASSWORD
ESC/POS network printer: 127.0.0.1:$WP_PRINTER_PORT -> $RUN/printer-net.bin   (ESCPOS(0)="1", ESCPOS(1)="127.0.0.1", ESCPOS(2)="$WP_PRINTER_PORT")
ESC/POS serial printer: $RUN/ttyWP0 -> $RUN/printer-serial.bin   (ESCPOS(0)="2", ESCPOS(3)="$RUN/ttyWP0", ESCPOS(4)="9600")
Host socket: 127.0.0.1:$WP_HOST_SOCKET_PORT -> $RUN/host-socket.log
Page printer: CUPS queue PDF (default printer) -> cups-pdf's Out folder, e.g. /root/PDF for root
EOF
}

stop_all() {
    local name f pid
    for name in cups host-socket printer-serial printer-net mariadb; do
        f="$PIDS/$name.pid"
        [ -f "$f" ] || continue
        pid="$(cat "$f")"
        if kill -0 "$pid" 2>/dev/null; then
            kill "$pid" 2>/dev/null || true
            for _ in $(seq 1 100); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
        fi
        rm -f "$f"
    done
}

status() {
    local name
    for name in mariadb printer-net printer-serial host-socket cups; do
        if running "$name"; then echo "$name: running (pid $(cat "$PIDS/$name.pid"))"; else echo "$name: stopped"; fi
    done
}

cmd="${1:-start}"
case "$cmd" in
    start)
        mkdir -p "$RUN" "$PIDS"
        start_db
        start_tp
        start_listeners
        start_cups
        print_paths
        ;;
    stop)
        stop_all
        ;;
    status)
        status
        ;;
    reseed)
        mkdir -p "$RUN" "$PIDS"
        start_db
        load_db
        sql_root < "$STUBS/db/users.sql"
        echo "database $DB_NAME reloaded"
        ;;
    reset)
        stop_all
        rm -rf "$RUN"
        bash "${BASH_SOURCE[0]}" start
        ;;
    *)
        echo "usage: $0 [start|stop|status|reseed|reset]" >&2
        exit 2
        ;;
esac
