#!/bin/bash
# Builds the program and its tests, lays out the tests' stand-in game folder around their bin
# folder (tests/bin/game) and runs the tests from there under Mono in xvfb-run.
# Ends with the line "N passed, N failed". Xvfb keeps running when its last client leaves
# (-noreset): while it resets, it drops Mono's second connection, and the program can't start.
set -e
cd "$(dirname "$0")/.."
dotnet build tests -c Release -nologo -v q -clp:ErrorsOnly
bash stubs/layout.sh tests/bin/game
cd tests/bin/game/bin
rm -f results.xml
status=0
MONO_IOMAP=all timeout 600 xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono xunit.console.exe MoDBuilder.Tests.dll \
  -parallel none -noappdomain -xml results.xml || status=$?
[ -f results.xml ] || status=1
passed=$(grep -o 'passed="[0-9]*"' results.xml 2>/dev/null | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' results.xml 2>/dev/null | head -1 | tr -dc 0-9)
echo "${passed:-0} passed, ${failed:-0} failed"
exit $status
