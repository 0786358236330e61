#!/usr/bin/env bash
# Builds both programs (DKUP11 embeds the DATAKINGPC.exe built just before it), the host
# stand-ins beside DATAKINGPC.exe, the device stand-in and the tests. A copy of the Mono runtime
# named DATAKINGPC beside the exe starts the counter, so that its running copies are listed
# under that name and see each other.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj -nologo -v q
out=DATAKINGPC/src/bin/Debug/net48
for lib in user32 kernel32 winmm; do
  gcc -shared -fPIC -o "$out/lib$lib.so" stubs/winapi.c
  cp "$out/lib$lib.so" tests/bin/Debug/net48/
done
cp -f "$(readlink -f "$(command -v mono)")" "$out/DATAKINGPC"
gcc -O2 -o stubs/device stubs/device.c
