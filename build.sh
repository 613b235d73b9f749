#!/usr/bin/env bash
# Builds the stand-ins, the three parts and the tests, then runs the tests under Mono.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# The stand-ins for Windows' DLLs: kernel32 with the scanner's USB driver (VeldaNo's P/Invokes),
# and user32 with the focused application (the wedge's).
gcc -shared -fPIC -pthread -O2 -Wall -o stubs/kernel32/kernel32.so stubs/kernel32/kernel32.c
gcc -shared -fPIC -O2 -Wall -o stubs/user32/user32.so stubs/user32/user32.c
for p in stubs/ScannerStub/ScannerStub.vbproj VeldaNo/src/VeldaNo.vbproj VeldaNo/example/VeldaNoExample.vbproj \
         ExcellaWedge/src/ExcellaWedge.vbproj ExcellaCmd/src/ExcellaCmd.vbproj tests/Tests.vbproj; do
  dotnet build -nologo -v q "$p"
done
# Mono reaches the stand-ins through a dllmap beside each VeldaNo.dll and ExcellaWedge.exe built.
find . -path '*/bin/*' -name VeldaNo.dll | while read -r f; do
  printf '<configuration>\n  <dllmap dll="kernel32.dll" target="%s"/>\n</configuration>\n' "$PWD/stubs/kernel32/kernel32.so" > "$f.config"
done
find . -path '*/bin/*' -name ExcellaWedge.exe | while read -r f; do
  printf '<configuration>\n  <dllmap dll="user32.dll" target="%s"/>\n</configuration>\n' "$PWD/stubs/user32/user32.so" > "$f.config"
done
[ "${1:-}" = "--no-test" ] && exit 0
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
set +e
mono "$runner" tests/bin/Debug/net48/Tests.dll -noshadow -parallel none | tee /tmp/xunit-out.txt
rc=${PIPESTATUS[0]}
set -e
# The plain closing line that CI reads.
sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' /tmp/xunit-out.txt |
  awk '{ t+=$1; e+=$2; f+=$3; s+=$4 } END { printf "%d passed, %d failed, %d skipped\n", t-e-f-s, f+e, s }'
exit $rc
