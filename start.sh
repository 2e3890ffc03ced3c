#!/bin/bash
# Starts the program under Mono from the current folder (the serial ports COM1.. are files here;
# see README), with the Help and About stand-ins first on PATH.
here=$(cd "$(dirname "$0")" && pwd)
export MONO_CONFIG=$("$here/mono-config.sh") MONO_IOMAP=all PATH="$here/stubs/Viewer/path:$PATH"
exe="$here/src/bin/Debug/net48/QuaveTro.exe"
[ -f "$exe" ] || dotnet build "$here/src/QuaveTro.vbproj" -v q >&2 || exit 1
[ -f "$here/stubs/Viewer/bin/Debug/net48/Viewer.exe" ] || dotnet build "$here/stubs/Viewer/Viewer.vbproj" -v q >&2
if [ -z "$DISPLAY" ]; then exec xvfb-run -a mono "$exe" "$@"; else exec mono "$exe" "$@"; fi
