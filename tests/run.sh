#!/bin/bash
# Builds the program and its tests, then runs the tests under Mono and Xvfb with a home folder
# of their own (the program keeps its settings in Documents/DRABEMEX).
set -e
cd "$(dirname "$0")/.."
dotnet build tests/DRABEMEX.Tests/DRABEMEX.Tests.vbproj -c Release -o tests/out -nologo -v q
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
export HOME=$(mktemp -d) MONO_IOMAP=all
set +e
xvfb-run -a -s "-screen 0 1600x1000x24" mono "$RUNNER" tests/out/DRABEMEX.Tests.dll -noshadow -verbose "$@" | tee tests/out/results.txt
STATUS=${PIPESTATUS[0]}
SUMMARY=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' tests/out/results.txt | tail -1)
read TOTAL ERRORS FAILED SKIPPED <<< "$(echo "$SUMMARY" | grep -o '[0-9]\+' | tr '\n' ' ')"
echo "$((${TOTAL:-0} - ${ERRORS:-0} - ${FAILED:-0} - ${SKIPPED:-0})) passed, $((${FAILED:-0} + ${ERRORS:-0})) failed"
[ -n "$SUMMARY" ] || STATUS=1
exit $STATUS
