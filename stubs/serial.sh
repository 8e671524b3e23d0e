#!/bin/sh
# Stand-in for the till's serial devices: the serial receipt printer on SerialPort1 (DruckerSeriell, DruckerComPort)
# and the customer display on SerialPort3 (Kundendisplay, KundendisplayComPort). Each is a socat pty pair: the till
# opens /tmp/ttyCynobexDrucker or /tmp/ttyCynobexKundendisplay, the device side is the same name with "Out", and a second
# socat (the device) appends every byte it reads there to DIR/drucker-seriell.bin or DIR/kundendisplay.bin.
# It also builds DIR/ttyshim.so from stubs/ttyshim.c, the LD_PRELOAD shim without which Mono cannot open a pty.
# DIR: first argument, else $CYNOBEX_SERIELL_DIR, else /tmp/cynobex-seriell. Re-runnable. Run: stubs/serial.sh [DIR]
set -e
DIR=${1:-${CYNOBEX_SERIELL_DIR:-/tmp/cynobex-seriell}}
mkdir -p "$DIR"
gcc -shared -fPIC -o "$DIR/ttyshim.so" "$(dirname "$0")/ttyshim.c" -ldl
stop() { # ends the socat whose pid is in $1 (left by an earlier run) and waits until it has exited
  p=$(cat "$1" 2>/dev/null) || return 0
  [ "$(cat /proc/$p/comm 2>/dev/null)" = socat ] || return 0
  kill "$p"
  while [ -e /proc/$p ] && ! grep -q '^State:[[:space:]]*Z' /proc/$p/status 2>/dev/null; do sleep 0.1; done
}
for dev in Drucker:drucker-seriell Kundendisplay:kundendisplay; do
  tty=/tmp/ttyCynobex${dev%%:*} out=$DIR/${dev#*:}.bin pid=/tmp/cynobex-${dev#*:}
  stop $pid-device.pid; stop $pid-pty.pid
  socat pty,raw,echo=0,link=$tty pty,raw,echo=0,link=${tty}Out </dev/null >"${out%.bin}.log" 2>&1 &
  echo $! >$pid-pty.pid
  i=0; until [ -e ${tty}Out ]; do i=$((i + 1)); [ $i -le 50 ] || { echo "no ${tty}Out" >&2; exit 1; }; sleep 0.1; done
  socat -u OPEN:${tty}Out,raw,echo=0 OPEN:"$out",creat,append </dev/null >>"${out%.bin}.log" 2>&1 &
  echo $! >$pid-device.pid
  echo "$tty (till side) <-> ${tty}Out (device side) -> $out"
done
echo "Start the till with: LD_PRELOAD=$DIR/ttyshim.so MONO_IOMAP=all mono Cynobex.exe"
