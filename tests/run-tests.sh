#!/bin/bash
# The README's test command: builds every part, prepares the stand-ins, runs the C# and VB tests
# under Mono inside Xvfb and ends with one "N passed, N failed" line counting this run's results.
# A build failure ends it with no summary line; a test assembly missing after the build fails it.
set -uo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
cd "$root"
dotnet build Security.sln -nologo -v q -clp:ErrorsOnly || exit 1
source stubs/prepare-run.sh
rm -f "$root"/out/Security.*Tests.xml
# The source plug-in lists the company files under the user's documents folder (on Mono: $HOME),
# so the tests run with a home folder that holds the sample companies.
mkdir -p "$root/out/home"
ln -sfn "$root/stubs/db/companies" "$root/out/home/companies"
export HOME="$root/out/home"
cd out/run
export MONO_IOMAP=all
status=0
for t in Security.Tests.dll Security.VbTests.dll; do
  if [ ! -f "$t" ]; then
    echo "missing test assembly: out/run/$t" >&2
    status=1
    continue
  fi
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
