#!/usr/bin/env bash
# Part of the CRF device stand-in: builds the pty shim (ptyshim.c) once and runs the command
# given with it preloaded, so that Mono's SerialPort can open the stand-in's pseudo-terminal.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
shim="$here/bin/ptyshim.so"
if [ ! -f "$shim" ] || [ "$here/ptyshim.c" -nt "$shim" ]; then
    mkdir -p "$here/bin"
    gcc -shared -fPIC -o "$shim" "$here/ptyshim.c" -ldl
fi
export LD_PRELOAD="$shim${LD_PRELOAD:+:$LD_PRELOAD}"
exec "$@"
