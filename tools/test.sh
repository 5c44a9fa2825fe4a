#!/usr/bin/env bash
# Builds the uploader, the Scheduler and the tests, and runs the tests under Mono and Xvfb against
# the servers that tools/servers.sh started. Ends with a line "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q || exit 1
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# -noreset: a client that connects while Xvfb resets after its last client left is refused, and
# logging out restarts the program in just that moment.
xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" env MONO_IOMAP=all PATH="$PWD/stubs:$PATH" mono "$runner" tests/bin/Debug/net48/Tests.dll -noshadow | tee /tmp/uploader-tests.log
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' /tmp/uploader-tests.log | tail -1)
[ -n "$summary" ] || { echo "0 passed, 1 failed"; exit 1; }
read -r total errors failed skipped <<<"$(echo "$summary" | tr -dc '0-9 ' | tr -s ' ')"
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$failed" -eq 0 ] && [ "$errors" -eq 0 ]
