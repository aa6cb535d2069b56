#!/usr/bin/env bash
# The start command: builds, links COM1 to SIM through a pty pair, and starts the panel against the
# controller stand-in (stubs/ControllerSim, machine id $1, default 2). "bash run.sh test" runs the
# tests on the same kind of line instead; the tests play the far end themselves.
set -eu
root=$(cd "$(dirname "$0")" && pwd)
line=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$line"' EXIT
# Mono sets DTR/RTS with an ioctl that ptys lack: skip only that call (see ../shared/facts.md).
sed '/<dllmap dll="MonoPosixHelper" target=/i <dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>' \
  /etc/mono/config > "$line/mono.config"
export MONO_CONFIG="$line/mono.config" MONO_IOMAP=all TEMP="${TEMP:-/tmp}" LINE_DIR="$line"
socat pty,raw,echo=0,link="$line/COM1" pty,raw,echo=0,link="$line/SIM" &
while [ ! -e "$line/SIM" ]; do sleep 0.1; done
if [ "${1:-}" = test ]; then
  dotnet test "$root/tests/Controller.Tests.vbproj" "${@:2}"
  exit
fi
dotnet build "$root/src/Controller.vbproj" -nologo -v q
dotnet build "$root/stubs/ControllerSim/ControllerSim.vbproj" -nologo -v q
cd "$line"
mono "$root/stubs/ControllerSim/bin/Debug/net48/ControllerSim.exe" "${1:-2}" SIM &
mono "$root/src/bin/Debug/net48/Controller.exe"
