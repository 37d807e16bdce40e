#!/bin/bash
# Test command: builds the program, the update-server stand-in and the tests, then runs the tests
# with NUnit's console runner under Mono inside xvfb-run, on a fresh copy of the registry stand-in
# (never the machine's own store) and with stubs/bin first on PATH.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$root/stubs/PatchServer/PatchServer.vbproj" -v q -nologo
dotnet build "$root/tests/PatchXP.Tests/PatchXP.Tests.vbproj" -v q -nologo
scratch=$(mktemp -d /tmp/patchxp-tests.XXXXXX)
cp -r "$root/stubs/registry" "$scratch/registry"
export MONO_REGISTRY_PATH="$scratch/registry" MONO_IOMAP=all PATH="$root/stubs/bin:$PATH" TMPDIR="$scratch"
cd "$scratch"
set +e
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" \
    "$root/tests/PatchXP.Tests/bin/Debug/net48/PatchXP.Tests.dll" --noresult "$@" | tee "$scratch/out.txt"
status=${PIPESTATUS[0]}
grep -o 'Passed: [0-9]*, Failed: [0-9]*' "$scratch/out.txt" | head -n 1 | sed 's/Passed: \([0-9]*\), Failed: \([0-9]*\)/\1 passed, \2 failed/'
rm -rf "$scratch"
exit $status
