#!/usr/bin/env bash
# Builds the program and its tests, starts the server-socket stand-in and runs the tests under
# Xvfb with a window manager (openbox) and Mono. Exits non-zero when a test fails. The tests run in
# the runner's own AppDomain: Mono can hang unloading a test AppDomain while a timer thread sorts.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
bash stubs/start-server.sh
dotnet build tests/SmartIMSSubCompClientSocket.Tests.vbproj -c Release -nologo -v q
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
set +e
xvfb-run -a bash -c 'openbox & sleep 1; mono "$0" "$@"' "$runner" tests/bin/Release/net48/SmartIMSSubCompClientSocket.Tests.dll -parallel none -noshadow -noappdomain | tee /tmp/smart-tests.log
status=${PIPESTATUS[0]}
set -e
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/smart-tests.log |
  while read -r total errors failed skipped; do echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"; done
exit "$status"
