#!/usr/bin/env bash
# Builds the stand-ins of stubs/: the native ones into each folder given (the folders of AlviDor.exe),
# the stand-in programs (net10.0) into stubs/out/<name>. The stand-in libraries (Guna.UI2, AxWMPLib,
# myPOS, System.Speech) are built with AlviDor.vbproj, which references them.
set -euo pipefail
cd "$(dirname "$0")"
for d in "$@"; do bash native/build.sh "$d" >/dev/null; done
for p in SqlServer WebServices FiscalPrinters IngenicoTerminal Devices SupremoClient; do
  [ -d "$p" ] || continue
  dotnet build -nologo -v q -c Release "$p" -o "out/$p" >/dev/null
done
