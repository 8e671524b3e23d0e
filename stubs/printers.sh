#!/bin/sh
# Stand-in for the till's receipt printers DruckerName1..3 (ESC/POS printers behind the Windows spooler):
# starts the CUPS spooler (cupsd) when none runs, makes the raw queues Bondrucker1..3 whose device is
# socket://127.0.0.1:9101..9103, and on each port a socat listener (the printer) that appends every byte it
# gets to DIR/drucker1.bin .. drucker3.bin. DIR: first argument, else $CYNOBEX_DRUCKER_DIR, else
# /tmp/cynobex-drucker. Re-runnable: the queues are set anew and the listeners restarted; the .bin files are kept.
# Run as root: stubs/printers.sh [DIR]
set -e
DIR=${1:-${CYNOBEX_DRUCKER_DIR:-/tmp/cynobex-drucker}}
mkdir -p "$DIR"
pgrep -x cupsd >/dev/null || cupsd
i=0
until LC_ALL=C lpstat -r 2>/dev/null | grep -q 'is running'; do
  i=$((i + 1)); [ $i -le 50 ] || { echo "cupsd does not answer" >&2; exit 1; }; sleep 0.2
done
stop() { # ends the socat whose pid is in $1 (left by an earlier run) and waits until it has exited
  p=$(cat "$1" 2>/dev/null) || return 0
  [ "$(cat /proc/$p/comm 2>/dev/null)" = socat ] || return 0
  kill "$p"
  while [ -e /proc/$p ] && ! grep -q '^State:[[:space:]]*Z' /proc/$p/status 2>/dev/null; do sleep 0.1; done
}
for n in 1 2 3; do
  pidfile=/tmp/cynobex-drucker$n.pid
  stop $pidfile
  socat -u TCP-LISTEN:910$n,bind=127.0.0.1,fork,reuseaddr OPEN:"$DIR/drucker$n.bin",creat,append \
    </dev/null >"$DIR/drucker$n.log" 2>&1 &
  echo $! >$pidfile
  lpadmin -p Bondrucker$n -E -v socket://127.0.0.1:910$n
  echo "Bondrucker$n (DruckerName$n): socket://127.0.0.1:910$n -> $DIR/drucker$n.bin"
done
