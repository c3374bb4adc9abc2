#!/usr/bin/env bash
# Builds the whole solution and runs all tests under Mono (on a virtual display).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build GaldeRiaSAM.sln -nologo -v q -clp:ErrorsOnly
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
dir=$(mktemp -d)
trap 'rm -rf "$dir"' EXIT
out=$dir/all
# A run counts by its summary: Mono's X11 layer may crash while a process shuts down after its summary.
# Mono may also crash or hang after the last test ("Finished:"), unloading the tests' domain, before the summary:
# the summary is then made from the tests' own lines. A process that ends before "Finished:" runs once more.
run() {
    local one=$dir/one
    for try in 1 2; do
        timeout 300 xvfb-run -a mono "$runner" "$@" -noshadow -parallel none -verbose >"$one"
        if ! grep -aqE "Total: +[0-9]+" "$one" && grep -aq "  Finished: " "$one"; then
            echo "   $(basename "$1" .dll)  Total: $(grep -ac ' \[FINISHED\] ' "$one"), Errors: 0, Failed: $(grep -ac ' \[FAIL\]' "$one"), Skipped: $(grep -ac ' \[SKIP\]' "$one") (from the tests' lines)" >>"$one"
        fi
        grep -aqE "Total: +[0-9]+" "$one" && break
        [ $try = 1 ] && echo "No summary, once more: $*" >&2
    done
    cat "$one" >>"$out"
    grep -aqE "Total: +[0-9]+, Errors: +0, Failed: +0" "$one" || { echo "FAILED: $*" >&2; tail -n 40 "$one" >&2; return 1; }
}
set +e
rc=0
run tests/GaldeRiaSAM.Tests/bin/Debug/net48/GaldeRiaSAM.Tests.dll || rc=1
# Each class of program tests runs the program in a process of its own.
for class in $(grep -ho "^Public Class [A-Za-z]*Tests" tests/GaldeRiaSAM.UITests/*.vb | awk '{print $3}' | sort); do
    run tests/GaldeRiaSAM.UITests/bin/Debug/net48/GaldeRiaSAM.UITests.dll -class "GaldeRiaSAM.UITests.$class" || rc=1
done
set -e
total=0; failed=0; skipped=0
while read -r line; do
    total=$(( total + $(sed -E 's/.*Total: +([0-9]+).*/\1/' <<<"$line") ))
    failed=$(( failed + $(sed -E 's/.*Errors: +([0-9]+).*/\1/' <<<"$line") + $(sed -E 's/.*Failed: +([0-9]+).*/\1/' <<<"$line") ))
    skipped=$(( skipped + $(sed -E 's/.*Skipped: +([0-9]+).*/\1/' <<<"$line") ))
done < <(grep -aE "^ +GaldeRiaSAM\.[A-Za-z]+ +Total: +[0-9]+" "$out")
echo "$(( total - failed - skipped )) passed, $failed failed, $skipped skipped"
exit $rc
