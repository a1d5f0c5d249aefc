#!/bin/sh
# Builds the native stand-ins for the Windows DLLs the kiosk calls (see each .c file's first comment)
# into the given folder (the app's bin folder, next to AlviDor.exe).
# Needs: gcc, apt packages libx11-dev libxss-dev (user32 uses Xlib and the XScreenSaver extension).
# Usage: stubs/native/build.sh <output-dir>
set -e
OUT=${1:?usage: build.sh <output-dir>}
SRC=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$OUT"
CFLAGS="-O2 -Wall -fPIC -shared"
gcc $CFLAGS -o "$OUT/libuser32.so"    "$SRC/user32.c"    -lXss -lX11 -lpthread
gcc $CFLAGS -o "$OUT/libkernel32.so"  "$SRC/kernel32.c"
gcc $CFLAGS -o "$OUT/libmsvcrtfp.so"  "$SRC/msvcrt.c"    -lm
gcc $CFLAGS -o "$OUT/libIAE17.so"     "$SRC/iae17.c"
gcc $CFLAGS -o "$OUT/libserialpty.so" "$SRC/serialpty.c" -ldl
echo "built in $OUT: libuser32.so libkernel32.so libmsvcrtfp.so libIAE17.so libserialpty.so"
