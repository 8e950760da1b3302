#!/bin/bash
# Builds every project and runs the tests under Xvfb against the MariaDB that scripts/mariadb.sh starts.
# The last line reads "N passed, N failed".
set -eo pipefail
cd "$(dirname "$0")/.."
bash scripts/mariadb.sh
dotnet build DBAdmin.sln -c Release -nologo -v q
RUNNER=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe
export MONO_IOMAP=all
OUT=$(mktemp -d)
export TMPDIR=$(mktemp -d)   # the tests' temp folder: no settings saved by an earlier run of the program
set +e
RC=0
for dll in tests/*/bin/Release/net48/*Tests.dll; do
  [[ $dll == */$(basename "$dll" .dll)/bin/* ]] || continue   # a test project's own assembly, not one it references
  X="$OUT/$(basename "$dll").xml"
  for try in 1 2; do   # a second run only when mono died before writing any result
    xvfb-run -a mono "$RUNNER" "$dll" -noshadow -xml "$X" && break
    [ -f "$X" ] && { RC=1; break; }
  done
  [ -f "$X" ] || { echo "no results from $dll"; RC=1; }
done
python3 - "$OUT" <<'PY'
import glob, sys, xml.etree.ElementTree as ET
p = f = 0
for x in glob.glob(sys.argv[1] + '/*.xml'):
    for a in ET.parse(x).getroot().iter('assembly'):
        p += int(a.get('passed', 0)); f += int(a.get('failed', 0)) + int(a.get('errors', 0))
print(f'{p} passed, {f} failed')
sys.exit(1 if f or not p else 0)
PY
[ $? -eq 0 ] && [ $RC -eq 0 ]
