#!/usr/bin/env bash
# Starts the kiosk under Mono with its stand-ins (see README.md). Builds first when needed.
# Stand-in state and output go to ./run/. Stop with Ctrl+C: the stand-ins stop with it.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$(pwd)
OUT="$ROOT/002_AlviDor/src/bin/Debug/net48"
RUN="$ROOT/run"; mkdir -p "$RUN"
[ -f "$OUT/AlviDor.exe" ] || dotnet build -nologo -v q 002_AlviDor/src/AlviDor.vbproj
[ -d stubs/out/SqlServer ] && [ -f "$OUT/libuser32.so" ] || bash stubs/build.sh "$OUT"
PIDS=()
trap 'kill "${PIDS[@]}" 2>/dev/null || true' EXIT
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :48 -screen 0 1280x1024x24 >/dev/null 2>&1 & PIDS+=($!); export DISPLAY=:48
fi
# SQL Server (TDS on 127.0.0.1,14330, data in run/AlviDor.sqlite; the schema creates a new one)
dotnet stubs/out/SqlServer/SqlServerStandIn.dll --port 14330 --db "$RUN/AlviDor.sqlite" \
  --schema 002_AlviDor/src/Database/schema.sql >"$RUN/sqlserver.log" 2>&1 & PIDS+=($!)
# the fixed https hosts (proxy on 127.0.0.1:8118, its own CA trusted by Mono through cert-sync)
dotnet stubs/out/WebServices/WebServices.dll --port 8118 --data "$RUN/web" >"$RUN/web.log" 2>&1 & PIDS+=($!)
for i in $(seq 50); do grep -q ready "$RUN/web.log" 2>/dev/null && break; sleep 0.2; done
cert-sync --quiet --user "$RUN/web/ca.pem"
export http_proxy=http://127.0.0.1:8118 https_proxy=http://127.0.0.1:8118 no_proxy=127.0.0.1,localhost
export MONO_IOMAP=all LANG=it_IT.UTF-8
cd "$OUT"
mono AlviDor.exe "$@"
