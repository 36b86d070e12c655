#!/usr/bin/env bash
# Starts what the tests need (stubs/servers.sh), builds the program and its tests, and runs the
# tests under Mono on a virtual display, one at a time. Ends with a line "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
bash stubs/servers.sh || exit 1
dotnet build tests/FeedBackMechanism.Tests -c Release -v q -nologo || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/FeedBackMechanism.Tests/bin/Release/net48/FeedBackMechanism.Tests.dll -parallel none -noshadow | tee /tmp/feedback-tests.log
total=$(grep -o 'Total: [0-9]*' /tmp/feedback-tests.log | tail -1 | grep -o '[0-9]*')
failed=$(grep -o 'Failed: [0-9]*' /tmp/feedback-tests.log | tail -1 | grep -o '[0-9]*')
errors=$(grep -o 'Errors: [0-9]*' /tmp/feedback-tests.log | tail -1 | grep -o '[0-9]*')
if [ -z "$total" ]; then total=1 failed=1; else failed=$(( failed + errors )); fi
echo "$(( total - failed )) passed, $failed failed"
[ "$failed" -eq 0 ]
