#!/usr/bin/env bash
# Builds the radio stand-in and its native shims into stubs/bin/:
#   RadioStandIn.exe  (the stand-in for the radio, run with mono)
#   libptyshim.so     (LD_PRELOAD shim: Mono's SerialPort.Open on a pseudo-terminal)
#   libkernel32.so    (GetTickCount for the program's Declare ... Lib "kernel32")
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
out="$here/bin"
mkdir -p "$out"
cc -shared -fPIC -O2 -Wall -o "$out/libptyshim.so" "$here/ptyshim.c" -ldl
cc -shared -fPIC -O2 -Wall -o "$out/libkernel32.so" "$here/kernel32.c"
dotnet build "$here/RadioStandIn/RadioStandIn.vbproj" -nologo -v q -c Debug -o "$out"
