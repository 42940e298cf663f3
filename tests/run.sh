#!/usr/bin/env bash
# Builds the solution and runs the xunit tests under Mono inside Xvfb; ends with 'N passed, N failed'.
set -o pipefail
cd "$(dirname "$0")/.."
dotnet build CQMSPInt.sln -nologo -v q || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
export MONO_IOMAP=all
out=$(mktemp)
timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/CQMSPInt.Tests/bin/Debug/net48/CQMSPInt.Tests.dll -parallel none -noshadow 2>&1 | tee "$out"
status=$?
total=$(sed -n 's/.*Total: \([0-9]*\),.*/\1/p' "$out" | tail -1)
failed=$(sed -n 's/.*Total: [0-9]*, Errors: \([0-9]*\), Failed: \([0-9]*\),.*/\1 \2/p' "$out" | tail -1 | awk '{print $1 + $2}')
skipped=$(sed -n 's/.*Skipped: \([0-9]*\),.*/\1/p' "$out" | tail -1)
echo "${total:-0} total"
echo "$(( ${total:-0} - ${failed:-0} - ${skipped:-0} )) passed, ${failed:-0} failed"
[ -n "$total" ] && [ "$total" -gt 0 ] && exit $status
exit 1
