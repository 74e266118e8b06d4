#!/usr/bin/env bash
# Part of the CRF device stand-in: builds the pty shim (ptyshim.c) once and runs the command
# given with it preloaded, so that Mono's SerialPort can open the stand-in's pseudo-terminal.
# Run as root, the command runs in a private mount namespace in which the machine's own serial
# ports (/dev/ttyS*) are hidden behind /dev/null, so nothing the command does can open them;
# with CRF_PORT set, that port (the stand-in's) appears as /dev/ttyS0 there.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
shim="$here/bin/ptyshim.so"
if [ ! -f "$shim" ] || [ "$here/ptyshim.c" -nt "$shim" ]; then
    mkdir -p "$here/bin"
    gcc -shared -fPIC -o "$shim" "$here/ptyshim.c" -ldl
fi
export LD_PRELOAD="$shim${LD_PRELOAD:+:$LD_PRELOAD}"
if [ "$(id -u)" = 0 ] && [ -z "${CRF_PORTS_HIDDEN:-}" ]; then
    export CRF_PORTS_HIDDEN=1
    exec unshare -m bash -c '
        for port in /dev/ttyS*; do [ -e "$port" ] && mount --bind /dev/null "$port"; done
        if [ -n "${CRF_PORT:-}" ] && [ -e /dev/ttyS0 ]; then mount --bind "$CRF_PORT" /dev/ttyS0; fi
        exec "$@"' bash "$@"
fi
exec "$@"
