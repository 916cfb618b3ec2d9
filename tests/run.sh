#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual screen.
set -eo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/ObveVex.Tests -v q -nologo
export MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
cd tests/ObveVex.Tests/bin/Debug/net48
set +e
timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" ObveVex.Tests.dll -parallel none "$@" | tee /tmp/obvevex-tests.log
rc=${PIPESTATUS[0]}
set -e
line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' /tmp/obvevex-tests.log | tail -1)
read -r total errors failed skipped <<<"$(echo "$line" | tr -dc '0-9 ' | tr -s ' ')"
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"
exit "$rc"
