#!/usr/bin/env bash
# Stand-in for the device at the other end of the serial line: a loopback, which returns each
# byte it receives, as a loopback plug does. socat makes a pseudo-terminal pair whose program
# end is linked at /dev/ttyUSB0; the command given runs with stubs/ptyioctl.c preloaded, so that
# Mono can open that port; then the loopback stops.
# Use: bash stubs/loopback.sh COMMAND [ARGS...]
set -u
here=$(cd "$(dirname "$0")" && pwd)
port=/dev/ttyUSB0
lib=$(mktemp -d)/ptyioctl.so
gcc -shared -fPIC -o "$lib" "$here/ptyioctl.c" -ldl || exit 1
socat PTY,link=$port,raw,echo=0 PIPE &
loop=$!
for _ in $(seq 50); do [ -e $port ] && break; sleep 0.1; done
LD_PRELOAD=$lib "$@"
rc=$?
kill $loop 2>/dev/null
wait $loop 2>/dev/null
rm -rf "$(dirname "$lib")"
exit $rc
