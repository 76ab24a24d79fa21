#!/usr/bin/env bash
# Builds the program and its tests, starts the stand-in SQL Server on a fresh data file and runs the tests under Mono.
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
B=${PELVETOR_BUILD:-build}
mkdir -p $B
dotnet build tests/PELVETOR.Tests/PELVETOR.Tests.vbproj --artifacts-path $B/art -v q -nologo > $B/tests-build.log 2>&1 \
  || { grep -E "error" $B/tests-build.log | sort -u | head -50; exit 1; }
. scripts/sqlserver.sh
rm -f $B/tests.db*
iniciar_sqlserver "$(realpath $B)/tests.db"
trap 'kill $SQLSERVER_PID 2>/dev/null' EXIT
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
set +e
# the tests run in the runner's own domain and the timeout stops mono itself: unloading a test domain can crash Mono
# at the end, and a crashed runner must not hold the pipe open
xvfb-run -a timeout -k 30 1800 mono "$RUNNER" $B/art/bin/PELVETOR.Tests/debug/PELVETOR.Tests.dll -noshadow -noappdomain -parallel none -xml $B/tests.xml "$@" | tee $B/tests.log
set -e
B=$B python3 - <<'PY'
import xml.etree.ElementTree as ET, sys, os
a = ET.parse(os.environ["B"] + "/tests.xml").getroot().find("assembly")
p, f = int(a.get("passed")), int(a.get("failed")) + int(a.get("errors", 0))
print(f"{p} passed, {f} failed")
sys.exit(1 if f or not p else 0)
PY
