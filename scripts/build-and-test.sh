#!/usr/bin/env bash
# Builds every project of BrisaLin.sln and runs the xunit tests of tests/*/ under mono.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build BrisaLin.sln -nologo -v q -clp:ErrorsOnly
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
dlls=()
for proj in tests/*/*.vbproj; do
  [ -e "$proj" ] || continue
  name=$(basename "$proj" .vbproj)
  grep -q "$name" BrisaLin.sln || continue
  dlls+=("$(dirname "$proj")/bin/Debug/net48/$name.dll")
done
if [ ${#dlls[@]} -eq 0 ]; then echo "0 passed, 0 failed"; exit 0; fi
export MONO_IOMAP=all
export PROGRAMDATA="${PROGRAMDATA:-$(mktemp -d)}"
out=$(mktemp -d)
status=0
xvfb-run -a mono "$runner" "${dlls[@]}" -xml "$out/results.xml" || status=$?
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
r = ET.parse(sys.argv[1]).getroot()
p = sum(int(a.get("passed", 0)) for a in r.iter("assembly"))
f = sum(int(a.get("failed", 0)) + int(a.get("errors", 0)) for a in r.iter("assembly"))
s = sum(int(a.get("skipped", 0)) for a in r.iter("assembly"))
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $status
