#!/bin/bash
# Starts the program under Mono from the current folder (the serial ports COM1.. are files here;
# see README). Mono 6.8's SerialPort sets DTR, which a pseudo-terminal lacks: a copy of Mono's
# config maps MonoPosixHelper's serial calls as they are and set_signal to a harmless libc call.
here=$(cd "$(dirname "$0")" && pwd)
cfg=$(mktemp /tmp/mono-config.XXXXXX)
entries=""
for f in open_serial read_serial poll_serial write_serial close_serial set_attributes get_bytes_in_buffer \
         discard_buffer get_signals breakprop is_baud_rate_legal CreateZStream CloseZStream Flush ReadZStream \
         WriteZStream CreateNLSocket ReadEvents CloseNLSocket; do
  entries="$entries<dllentry dll=\"libMonoPosixHelper.so\" name=\"$f\" target=\"$f\"/>"
done
entries="$entries<dllentry dll=\"libc.so.6\" name=\"set_signal\" target=\"abs\"/>"
sed "s|<dllmap dll=\"MonoPosixHelper\"[^>]*/>|<dllmap dll=\"MonoPosixHelper\">$entries</dllmap>|" /etc/mono/config > "$cfg"
export MONO_CONFIG="$cfg" MONO_IOMAP=all PATH="$here/stubs/Viewer/path:$PATH"
exe="$here/src/bin/Debug/net48/QuaveTro.exe"
[ -f "$exe" ] || dotnet build "$here/src/QuaveTro.vbproj" -v q >&2 || exit 1
[ -f "$here/stubs/Viewer/bin/Debug/net48/Viewer.exe" ] || dotnet build "$here/stubs/Viewer/Viewer.vbproj" -v q >&2
if [ -z "$DISPLAY" ]; then exec xvfb-run -a mono "$exe" "$@"; else exec mono "$exe" "$@"; fi
