#!/bin/bash
# Prints the path of a copy of Mono's config for the serial ports here. Mono 6.8's SerialPort sets
# DTR, which a pseudo-terminal lacks: the copy maps MonoPosixHelper's set_signal to a harmless libc
# call (placed before Mono's own MonoPosixHelper line, which stays for everything else).
cfg=$(mktemp /tmp/mono-config.XXXXXX)
sed 's|^\(\s*\)\(<dllmap dll="MonoPosixHelper"[^>]*/>\)|\1<dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>\n\1\2|' /etc/mono/config > "$cfg"
echo "$cfg"
