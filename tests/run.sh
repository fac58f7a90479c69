#!/usr/bin/env bash
# Builds the program, the radio stand-in and its shims, and runs all tests (needs a display:
# xvfb-run -a bash tests/run.sh). Ends with a line "N passed, N failed".
set -uo pipefail
repo="$(cd "$(dirname "$0")/.." && pwd)"
bash "$repo/stubs/build.sh" || exit 1
export MONO_IOMAP=all
export LD_PRELOAD="$repo/stubs/bin/libptyshim.so"
export LD_LIBRARY_PATH="$repo/stubs/bin${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
log="$(mktemp)"
# A window manager, as on a desktop: without one, Mono's forms are never activated.
wm=""
if command -v openbox >/dev/null; then openbox >/dev/null 2>&1 & wm=$!; fi
dotnet test "$repo/tests/GARREFEN.Tests/GARREFEN.Tests.vbproj" --logger "console;verbosity=normal" "$@" 2>&1 | tee "$log"
status=${PIPESTATUS[0]}
passed="$(grep -E '^ +Passed: +[0-9]+$' "$log" | tail -1 | grep -oE '[0-9]+')"
failed="$(grep -E '^ +Failed: +[0-9]+$' "$log" | tail -1 | grep -oE '[0-9]+')"
echo "${passed:-0} passed, ${failed:-0} failed"
rm -f "$log"
[ -n "$wm" ] && kill "$wm" 2>/dev/null
exit "$status"
