#!/usr/bin/env bash
# Starts the kiosk under Mono with its stand-ins (see README.md), building what changed first.
# The stand-ins' state and output go to ./run/. Closing the program (or Ctrl+C) stops them.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$(pwd)
OUT="$ROOT/002_AlviDor/src/bin/Debug/net48"
dotnet build -nologo -v q 002_AlviDor/src/AlviDor.vbproj >/dev/null
bash stubs/build.sh "$OUT"
PIDS=()
trap 'kill "${PIDS[@]}" 2>/dev/null || true' EXIT
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :48 -screen 0 1280x1024x24 >/dev/null 2>&1 & PIDS+=($!); export DISPLAY=:48
  for i in $(seq 50); do [ -S /tmp/.X11-unix/X48 ] && break; sleep 0.2; done
fi
RUNDIR="$ROOT/run"; APPDIR="$OUT"; mkdir -p "$RUNDIR"
. stubs/start.sh
export MONO_IOMAP=all LANG=it_IT.UTF-8
cd "$OUT"
LD_PRELOAD="$OUT/libserialpty.so" mono AlviDor.exe "$@"
