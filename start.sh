#!/usr/bin/env bash
# Starts the CRF controller against the device stand-in (stubs/CrfDevice). The program runs in
# a private mount namespace in which the machine's own serial ports (/dev/ttyS*) are hidden
# and the stand-in's port appears as /dev/ttyS0, so the program's port search finds it (see
# stubs/CrfDevice/with-shim.sh). System event log entries go to files (MONO_EVENTLOG_TYPE).
# Without a DISPLAY the program runs under xvfb-run. Arguments go to the stand-in (--speed 60).
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
exe="$root/FennoVel/src/bin/Debug/net48/FennoVel.exe"
[ -f "$exe" ] || dotnet build "$root/FennoVel/src/FennoVel.vbproj" >/dev/null

link="$(mktemp -u /tmp/crf-device-XXXXXX)"
python3 "$root/stubs/CrfDevice/crf_device.py" --link "$link" "$@" >/dev/null &
device=$!
trap 'kill $device 2>/dev/null || true' EXIT
while [ ! -e "$link" ]; do sleep 0.1; done
export CRF_PORT="$(readlink -f "$link")"
echo "device stand-in on $CRF_PORT"

export MONO_EVENTLOG_TYPE="local:${XDG_CONFIG_HOME:-$HOME/.config}/CRF Controller/SystemEventLog"
run=(mono "$exe")
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a -s "-screen 0 1280x1024x24" "${run[@]}")
"$root/stubs/CrfDevice/with-shim.sh" "${run[@]}"
