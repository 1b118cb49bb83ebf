#!/bin/bash
# Builds every project of the solution and runs all the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build Novel.slnx -c Release -nologo -v q
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all HOME="$(mktemp -d)"
export TMPDIR="$HOME"
set +e
timeout 1200 xvfb-run -a mono "$RUNNER" tests/bin/Release/Tests.dll -noshadow -parallel none -xml "$HOME/results.xml" | tee "$HOME/out.txt"
rc=${PIPESTATUS[0]}
# The verdict comes from the runner's results file: Mono may fail while finalizing leftover windows after every test has finished.
counts=$(grep -o '<assembly [^>]*>' "$HOME/results.xml" 2>/dev/null | sed -E 's/.* total="([0-9]+)" passed="([0-9]+)" failed="([0-9]+)" skipped="([0-9]+)".* errors="([0-9]+)".*/\1 \2 \3 \4 \5/')
[ -n "$counts" ] || { echo "no results (runner exit code $rc)"; exit 1; }
read -r total passed failed skipped errors <<< "$counts"
echo "$passed passed, $((failed + errors)) failed, $skipped skipped"
[ "$total" -gt 0 ] && [ "$failed" -eq 0 ] && [ "$errors" -eq 0 ]
