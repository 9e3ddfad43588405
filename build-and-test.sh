#!/usr/bin/env bash
# Builds every part (through the test project) and runs the tests under Mono on a virtual
# display. Ends with a line "N passed, N failed"; the exit code is non-zero when a test failed.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build tests/Tests.vbproj -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
R CMD INSTALL --no-test-load -l stubs/R-host/library stubs/R-host/KineticEval >/dev/null 2>&1 || true
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
results=$(mktemp)
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/Tests.dll -parallel none -noappdomain -xml "$results" 2>&1 \
  | grep -v "^System.Threading.ThreadAbortException\|^  at "
passed=$(grep -o 'passed="[0-9]*"' "$results" | head -1 | grep -o '[0-9]*')
failed=$(grep -o 'failed="[0-9]*"' "$results" | head -1 | grep -o '[0-9]*')
echo "${passed:-0} passed, ${failed:-1} failed"
[ "${failed:-1}" = "0" ]
