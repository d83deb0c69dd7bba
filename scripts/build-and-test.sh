#!/usr/bin/env bash
# Builds every project of BrisaLin.sln and runs the xunit tests of tests/*/ under mono.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build BrisaLin.sln -nologo -v q -clp:ErrorsOnly
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
export PROGRAMDATA="${PROGRAMDATA:-$(mktemp -d)}"
# The program reads its data folder as soon as its global object is made: give it one.
sh BrisaLin/Database/make-data.sh "$PROGRAMDATA"
out=$(mktemp -d)
status=0
# Each class gets a display number of its own (xvfb-run -a looks upwards from it), so that a class
# never meets the display the one before it is still closing.
display=99
# Each test class runs in a process of its own (the program keeps one global object and its open
# forms), with a time limit so that a window left waiting fails the run instead of hanging it.
for proj in tests/*/*.vbproj; do
  [ -e "$proj" ] || continue
  name=$(basename "$proj" .vbproj)
  grep -q "$name" BrisaLin.sln || continue
  dll="$(dirname "$proj")/bin/Debug/net48/$name.dll"
  for class in $(grep -l "<Fact" "$(dirname "$proj")"/*.vb | xargs sed -n 's/^Public Class \([A-Za-z0-9_]*\).*/\1/p'); do
    echo "== $name.$class"
    display=$((display + 1))
    timeout 300 xvfb-run -a -n "$display" mono "$runner" "$dll" -class "$name.$class" -xml "$out/$name.$class.xml" || { echo "FAILED or timed out: $name.$class"; status=1; }
  done
done
python3 - "$out" <<'PY'
import glob, sys, xml.etree.ElementTree as ET
p = f = s = 0
for x in glob.glob(sys.argv[1] + "/*.xml"):
    for a in ET.parse(x).getroot().iter("assembly"):
        p += int(a.get("passed", 0)); f += int(a.get("failed", 0)) + int(a.get("errors", 0)); s += int(a.get("skipped", 0))
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $status
