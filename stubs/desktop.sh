#!/usr/bin/env bash
# The desktop that stands in for Windows' own: starts Xvfb and metacity, builds the user32
# stand-in, sets DISPLAY, LD_LIBRARY_PATH and Mono's event log folder, runs the command it is
# given, then stops what it started. Usage: stubs/desktop.sh COMMAND [ARGS...]
set -u
here=$(cd "$(dirname "$0")" && pwd)
display=:$((90 + RANDOM % 100))
Xvfb "$display" -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 & xvfb=$!
export DISPLAY=$display
for _ in $(seq 50); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.1; done
metacity --replace >/dev/null 2>&1 & wm=$!
sleep 1
trap 'kill $wm $xvfb 2>/dev/null' EXIT
mkdir -p "$here/user32/bin"
gcc -shared -fPIC -O2 -o "$here/user32/bin/libuser32.so" "$here/user32/user32.c" -lX11 || exit 1
export LD_LIBRARY_PATH=$here/user32/bin${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
export MONO_EVENTLOG_TYPE=local:${TMPDIR:-/tmp}/elraro-eventlog
"$@"
