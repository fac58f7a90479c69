#!/usr/bin/env bash
# Start command for GARREFEN with a stand-in for the radio (there is no radio here).
#
#   bash stubs/start.sh [--echo] [--civ HH]
#     --echo    the stand-in answers as for rig "ID-51" (echo + reply); without it, as for
#               "ID-51 Plus1,2" (reply alone). Choose the same rig in the program.
#     --civ HH  the stand-in's CI-V address in hex (default 86), as in the program's box.
#
# Builds the program (src/GARREFEN.vbproj) and the stubs (stubs/build.sh), links a free
# /dev/ttyUSB<n> (ttyUSB0 if free) to the stand-in through a socat pty pair, starts the
# program with mono in the background and the stand-in in the foreground on this terminal
# (type: call ..., level N, state, quit). When either ends, the other, socat and the link
# are stopped. Needs root (for /dev/ttyUSB<n>) and an X display for the program.
set -euo pipefail

stubs="$(cd "$(dirname "$0")" && pwd)"
repo="$(dirname "$stubs")"
bin="$stubs/bin"

standin_args=()
while [ $# -gt 0 ]; do
    case "$1" in
        --echo) standin_args+=(--echo) ;;
        --civ) standin_args+=(--civ "$2"); shift ;;
        *) echo "usage: bash stubs/start.sh [--echo] [--civ HH]" >&2; exit 2 ;;
    esac
    shift
done

echo "Building the program and the stubs..."
dotnet build "$repo/src/GARREFEN.vbproj" -nologo -v q
bash "$stubs/build.sh"

port=""
for n in $(seq 0 31); do
    if [ ! -e "/dev/ttyUSB$n" ] && [ ! -L "/dev/ttyUSB$n" ]; then port="/dev/ttyUSB$n"; break; fi
done
[ -n "$port" ] || { echo "no free /dev/ttyUSB<n>" >&2; exit 1; }
radio_end="$(mktemp -u /tmp/radio-standin.XXXXXX)"

socat_pid="" prog_pid="" standin_pid=""
cleanup() {
    trap - EXIT INT TERM
    for pid in "$standin_pid" "$prog_pid" "$socat_pid"; do
        [ -n "$pid" ] && kill "$pid" 2>/dev/null || true
    done
    for pid in "$standin_pid" "$prog_pid" "$socat_pid"; do
        [ -n "$pid" ] && wait "$pid" 2>/dev/null || true
    done
    for link in "$port" "$radio_end"; do
        [ -L "$link" ] && rm -f "$link"
    done
    return 0
}
trap cleanup EXIT
trap 'exit 130' INT TERM

socat "pty,raw,echo=0,link=$port" "pty,raw,echo=0,link=$radio_end" &
socat_pid=$!
for _ in $(seq 50); do
    [ -e "$port" ] && [ -e "$radio_end" ] && break
    sleep 0.1
done
[ -e "$port" ] && [ -e "$radio_end" ] || { echo "socat did not make the pty pair" >&2; exit 1; }

echo "Program: choose port $port; its output goes to $bin/program.log"
(cd "$repo" && MONO_IOMAP=all LD_PRELOAD="$bin/libptyshim.so" \
    LD_LIBRARY_PATH="$bin${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}" \
    exec mono src/bin/Debug/net48/GARREFEN.exe) > "$bin/program.log" 2>&1 &
prog_pid=$!

# Explicit <&0: the stand-in reads this terminal (a background job would get /dev/null).
mono "$bin/RadioStandIn.exe" "${standin_args[@]}" "$radio_end" <&0 &
standin_pid=$!

status=0
wait -n "$prog_pid" "$standin_pid" || status=$?
if ! kill -0 "$prog_pid" 2>/dev/null; then
    echo "The program ended (status $status)."
else
    echo "The stand-in ended."
fi
exit "$status"
