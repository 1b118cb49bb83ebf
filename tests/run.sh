#!/bin/bash
# Builds every project of the solution and runs all the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build Novel.slnx -c Release -nologo -v q
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all HOME="$(mktemp -d)"
export TMPDIR="$HOME"
set +e
timeout 1200 xvfb-run -a mono "$RUNNER" tests/bin/Release/Tests.dll -noshadow -parallel none | tee "$HOME/out.txt"
rc=${PIPESTATUS[0]}
sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/echo "$((\1-\3-\2-\4)) passed, $((\3+\2)) failed, \4 skipped"/p' "$HOME/out.txt" | bash
exit $rc
