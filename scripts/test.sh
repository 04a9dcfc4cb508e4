#!/bin/bash
# The tests: starts the site as scripts/start.sh does, runs the xunit tests under Mono, prints 'N passed, N failed'.
set -uo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
cd "$ROOT"
dotnet build Tests/Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
bash scripts/start.sh up || exit 1
trap 'bash scripts/start.sh down' EXIT
RUNNER=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48*/xunit.console.exe | head -1)
mkdir -p Tests/results
timeout 2400 mono "$RUNNER" Tests/bin/Tests.dll -xml Tests/results/results.xml -noshadow -appdomains denied "$@"
rc=$?
python3 - Tests/results/results.xml <<'PY'
import sys, xml.etree.ElementTree as E
a = E.parse(sys.argv[1]).getroot().findall('assembly')
p = sum(int(x.get('passed', 0)) for x in a); f = sum(int(x.get('failed', 0)) + int(x.get('errors', 0)) for x in a)
print(f"{p} passed, {f} failed")
PY
exit $rc
