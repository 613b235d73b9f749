#!/usr/bin/env bash
# Starts the wedge here as a person would run it: under Mono on an X display (Xvfb) with a system
# tray (trayer) standing in for the notification area. Each piece runs in the background; its
# process id goes to $RUN_DIR/NAME.pid and its output to $RUN_DIR/NAME.log.
#   ./start.sh         starts every piece not yet running (build first with ./build.sh --no-test)
#   ./start.sh stop    stops them, last started first
# To add a piece, write a start_NAME function and put NAME in PIECES.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
export DISPLAY="${EXCELLA_DISPLAY:-:42}"
RUN_DIR="${RUN_DIR:-/tmp/excella-${DISPLAY#:}}"
export EXCELLA_TYPED_FILE="${EXCELLA_TYPED_FILE:-$RUN_DIR/typed.txt}"
# The scanner's stand-in: documents dropped into EXCELLA_DROP are scanned; the USB stand-in reaches
# it at EXCELLA_USB_STUB, the network device (ConnectionType "Network") at EXCELLA_HTTP.
export EXCELLA_DROP="${EXCELLA_DROP:-$RUN_DIR/drop}"
export EXCELLA_HTTP="${EXCELLA_HTTP:-http://127.0.0.1:8700/}"
export EXCELLA_USB_STUB="${EXCELLA_USB_STUB:-127.0.0.1:8701}"
WEDGE_DIR="$PWD/ExcellaWedge/src/bin/Debug/net48"
SETTINGS_DIR="/usr/share/Valtatia/Excella Wedge"
PIECES="display tray scanner wedge"
mkdir -p "$RUN_DIR"

running() { [ -f "$RUN_DIR/$1.pid" ] && kill -0 "$(cat "$RUN_DIR/$1.pid")" 2>/dev/null; }
launch() { local name=$1; shift; "$@" >"$RUN_DIR/$name.log" 2>&1 & echo $! >"$RUN_DIR/$name.pid"; }

start_display() {
  xdpyinfo >/dev/null 2>&1 && return
  launch display Xvfb "$DISPLAY" -screen 0 1024x768x24 -nolisten tcp
  for _ in $(seq 50); do xdpyinfo >/dev/null 2>&1 && return; sleep 0.1; done
}
start_tray() { launch tray trayer --edge bottom --align right --widthtype request --height 24; sleep 1; }
start_scanner() {
  launch scanner mono "$PWD/stubs/ScannerStub/bin/Debug/net48/ScannerStub.exe" --drop "$EXCELLA_DROP" \
    --http "$EXCELLA_HTTP" --usb-port "${EXCELLA_USB_STUB##*:}" ${EXCELLA_SCANNER_OPTIONS:-}
  for _ in $(seq 100); do grep -q "ready" "$RUN_DIR/scanner.log" 2>/dev/null && return; sleep 0.1; done
}
start_wedge() {
  # The installer's steps, on a new machine: make the settings folder, then let the wedge write
  # its mode, settings and FirstRun files into it.
  if [ ! -f "$SETTINGS_DIR/mode.dat" ]; then
    mkdir -p "$SETTINGS_DIR"
    mono "$WEDGE_DIR/ExcellaWedge.exe" /post-setup
  fi
  launch wedge mono "$WEDGE_DIR/ExcellaWedge.exe"
}

if [ "${1:-}" = "stop" ]; then
  for name in $(echo $PIECES | tr ' ' '\n' | tac); do
    if running "$name"; then
      kill "$(cat "$RUN_DIR/$name.pid")"
      for _ in $(seq 100); do running "$name" || break; sleep 0.1; done
    fi
    rm -f "$RUN_DIR/$name.pid"
  done
  exit 0
fi
for name in $PIECES; do
  running "$name" || "start_$name"
done
echo "Started on display $DISPLAY; logs and process ids in $RUN_DIR, settings in $SETTINGS_DIR."
