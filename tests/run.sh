#!/usr/bin/env bash
# Builds everything and runs the xunit tests under Mono in a virtual display; prints
# "N passed, N failed" and exits non-zero when a test fails.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build EmailTags.sln -v q -nologo || exit 1
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all xvfb-run -a mono "$runner" tests/EmailTags.Tests/bin/Debug/net48/EmailTags.Tests.dll -noshadow -xml tests/results.xml "$@" | tee tests/run.log
rc=${PIPESTATUS[0]}
total=$(grep -o 'Total: [0-9]*' tests/run.log | tail -1 | grep -o '[0-9]*' || echo 0)
failed=$(( $(grep -o 'Failed: [0-9]*' tests/run.log | tail -1 | grep -o '[0-9]*' || echo 0) + $(grep -o 'Errors: [0-9]*' tests/run.log | tail -1 | grep -o '[0-9]*' || echo 0) ))
echo "$((total - failed)) passed, $failed failed"
[ "$rc" -eq 0 ] && [ "$total" -gt 0 ] || exit 1
