#!/usr/bin/env bash
# Builds the whole solution and runs all tests under Mono (on a virtual display).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build GaldeRiaSAM.sln -nologo -v q -clp:ErrorsOnly
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
set +e
xvfb-run -a mono "$runner" tests/GaldeRiaSAM.Tests/bin/Debug/net48/GaldeRiaSAM.Tests.dll -noshadow -parallel none | tee /tmp/xunit-out.txt
rc=${PIPESTATUS[0]}
set -e
line=$(grep -E "Total: [0-9]+" /tmp/xunit-out.txt | tail -1)
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line")
failed=$(( $(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line") + $(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line") ))
skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
echo "$(( total - failed - skipped )) passed, $failed failed, $skipped skipped"
exit $rc
