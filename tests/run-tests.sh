#!/bin/bash
# The README's test command: builds every part, prepares the stand-ins, runs the C# and VB tests
# under Mono inside Xvfb and ends with one "N passed, N failed" line.
set -uo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
cd "$root"
dotnet build Security.sln -nologo -v q -clp:ErrorsOnly || exit 1
source stubs/prepare-run.sh
cd out/run
export MONO_IOMAP=all
status=0
for t in Security.Tests.dll Security.VbTests.dll; do
  [ -f "$t" ] || continue
  xvfb-run -a mono xunit.console.exe "$t" -noshadow -xml "$root/out/${t%.dll}.xml" || status=1
done
python3 - "$root/out" <<'PY'
import sys, glob, xml.etree.ElementTree as ET
p = f = 0
for x in glob.glob(sys.argv[1] + "/Security.*Tests.xml"):
    for a in ET.parse(x).getroot().iter("assembly"):
        p += int(a.get("passed", 0)); f += int(a.get("failed", 0)) + int(a.get("errors", 0))
print(f"{p} passed, {f} failed")
PY
exit $status
