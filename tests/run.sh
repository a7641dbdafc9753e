#!/usr/bin/env bash
# Builds the program and its tests, starts the server-socket stand-in and runs the tests under
# Xvfb with a window manager (openbox) and Mono. Exits non-zero when a test fails or no summary is
# printed. As the runner ends, Mono can abort its timer thread in the middle of a sort: that hangs
# the unloading of a test AppDomain (so the tests run in the runner's own) or fails the exit code
# after the summary (so the summary decides).
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
bash stubs/start-server.sh
dotnet build tests/SmartIMSSubCompClientSocket.Tests.vbproj -c Release -nologo -v q
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
set +e
xvfb-run -a bash -c 'openbox & sleep 1; timeout -k 10 900 mono "$0" "$@"' "$runner" tests/bin/Release/net48/SmartIMSSubCompClientSocket.Tests.dll -parallel none -noshadow -noappdomain | tee /tmp/smart-tests.log
set -e
summary="$(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/smart-tests.log)"
[ -n "$summary" ] || { echo "the runner printed no summary"; exit 1; }
read -r total errors failed skipped <<< "$summary"
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
[ "$((failed + errors))" -eq 0 ]
