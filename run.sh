#!/usr/bin/env bash
# Start script: builds the program and the analyzer board stand-in (stubs/, for running without
# the device), points the program's settings at the stand-in's pseudo-terminal, runs the program
# under Mono, and stops the stand-in when the program exits.
# Usage: ./run.sh [--f0 HZ] [--q Q]   (options of the simulated antenna, passed to the stand-in)
# SWR_BOARD_PORT (default /tmp/swr-board) and SWR_BOARD_LOG (default /tmp/swr-board.log, the
# commands the board received) can be set.
set -e
cd "$(dirname "$0")"
PORT=${SWR_BOARD_PORT:-/tmp/swr-board}
LOG=${SWR_BOARD_LOG:-/tmp/swr-board.log}
BOARD=stubs/bin/Release/net48/BoardStandIn.exe

dotnet build src/App.vbproj -c Release
bash stubs/build.sh

# ComPort/ComDrive BT0, ForceSelection True, ForcedPort, and Main/Version 05.03 (kept by
# frmMain.updateRegistry), written with Mono's own registry.
mono "$BOARD" --setup-registry "$PORT"

rm -f "$PORT"
mono "$BOARD" --port "$PORT" "$@" 2>"$LOG" &
BOARD_PID=$!
trap 'rm -f "$PORT"; kill $BOARD_PID 2>/dev/null || true' EXIT
trap 'exit 130' INT TERM
for i in $(seq 100); do [ -e "$PORT" ] && break; sleep 0.1; done
echo "board stand-in on $PORT, log in $LOG"

EXE="$PWD/src/bin/Release/net48/SwrAnalyzer.exe"
MONO_IOMAP=all LD_PRELOAD="$PWD/stubs/bin/ptymodem.so" mono "$EXE"
# SetUp, Calibrate and the imports restart the program from the same exe: the stand-in is kept
# until the last of them ends.
while pgrep -f "$EXE" >/dev/null; do sleep 1; done
