#!/bin/sh
# Builds every native stand-in stubs/native/<name>.c into stubs/native/lib/lib<name>.so
# (the name Mono looks up for Lib "<name>" or "<name>.dll"; gdi32 is reached through the dllmap
# in Camlink2.exe.config).
set -e
cd "$(dirname "$0")"
mkdir -p lib
for src in *.c; do
    name=${src%.c}
    gcc -shared -fPIC -O2 -Wall -o "lib/lib$name.so" "$src" -lm -ldl
done
