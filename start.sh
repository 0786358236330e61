#!/usr/bin/env bash
# Starts DATAKINGPC with the device stand-in behind COM1 in the current directory, sending the
# codes of the file named (stubs/codes.txt when none is), and the PDF printer up. It runs through
# the runtime copy named DATAKINGPC that build.sh puts beside the exe.
set -euo pipefail
repo=$(cd "$(dirname "$0")" && pwd)
codes=$(realpath "${1:-$repo/stubs/codes.txt}")
"$repo/printer.sh" 2>/dev/null
socat pty,link=COM1,raw,echo=0 "EXEC:$repo/stubs/device $codes" &
trap 'kill $!' EXIT
while [ ! -e COM1 ]; do sleep 0.1; done
out=$repo/DATAKINGPC/src/bin/Debug/net48
"$out/DATAKINGPC" "$out/DATAKINGPC.exe"
