#!/bin/bash
# Builds the program and its tests, then runs the tests under Mono and Xvfb with a home folder
# of their own (the program keeps its settings in $HOME/DRABEMEX under Mono). Each test class runs in
# a process of its own, as the program keeps its state in module globals; a class can be named:
# bash tests/run.sh StartTests
set -e
cd "$(dirname "$0")/.."
dotnet build tests/DRABEMEX.Tests/DRABEMEX.Tests.vbproj -c Release -o tests/out -nologo -v q
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
CLASSES=${*:-$(grep -ho 'Public Class [A-Za-z]*Tests\b' tests/DRABEMEX.Tests/*.vb | awk '{print $3}' | sort)}
export MONO_IOMAP=all
set +e
STATUS=0; PASSED=0; FAILED=0
: > tests/out/results.txt
for CLASS in $CLASSES; do
    HOME=$(mktemp -d) timeout 900 xvfb-run -a -s "-screen 0 1600x1000x24 -extension MIT-SHM" mono "$RUNNER" tests/out/DRABEMEX.Tests.dll \
        -noshadow -verbose -class "DRABEMEX.Tests.$CLASS" > tests/out/$CLASS.txt 2>&1
    [ $? -eq 0 ] || STATUS=1
    cat tests/out/$CLASS.txt >> tests/out/results.txt
    grep -E '\[(FAIL|PASS)\]|Total:' tests/out/$CLASS.txt | grep -v '^\s*$' | sed "s/^/$CLASS: /" | grep -E 'FAIL|Total'
    read TOTAL ERRORS FAIL SKIPPED <<< "$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' tests/out/$CLASS.txt | tail -1 | grep -o '[0-9]\+' | tr '\n' ' ')"
    if [ -z "$TOTAL" ]; then
        echo "$CLASS: the test process ended before its summary"; STATUS=1
        FAILED=$((FAILED + $(grep -c '\[STARTING\]' tests/out/$CLASS.txt) - $(grep -c '\[FINISHED\]' tests/out/$CLASS.txt) + $(grep -c '\[FAIL\]' tests/out/$CLASS.txt)))
        PASSED=$((PASSED + $(grep -c '\[FINISHED\]' tests/out/$CLASS.txt) - $(grep -c '\[FAIL\]' tests/out/$CLASS.txt)))
    else
        PASSED=$((PASSED + TOTAL - ERRORS - FAIL - SKIPPED)); FAILED=$((FAILED + ERRORS + FAIL))
    fi
done
echo "$PASSED passed, $FAILED failed"
exit $STATUS
