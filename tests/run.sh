#!/bin/bash
# Builds the program and its tests, then runs the tests with xunit's console runner under Mono.
# Uses the display in DISPLAY, or starts Xvfb for the run. Ends with "N passed, N failed".
set -e
cd "$(dirname "$0")"
dotnet build -nologo -v q VPKViewer.Tests.vbproj
out=bin/Debug/net48
cp "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/"* "$out/"
. ../stubs/env.sh
export VPKVIEWER_STUBLOG="${VPKVIEWER_STUBLOG:-$PWD/$out/stubs.log}"
run=(mono "$out/xunit.console.exe" "$out/VPKViewer.Tests.dll" -noshadow -parallel none "$@")
if [ -z "$DISPLAY" ]; then run=(xvfb-run -a -s "-screen 0 1280x900x24" "${run[@]}"); fi
set +e
"${run[@]}" 2>&1 | grep --line-buffered -v '^SendMessage (' | tee "$out/test.log"
status=${PIPESTATUS[0]}
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$out/test.log" | tail -1)
total=$(echo "$summary" | sed 's/Total: \([0-9]*\).*/\1/'); errors=$(echo "$summary" | sed 's/.*Errors: \([0-9]*\).*/\1/'); failed=$(echo "$summary" | sed 's/.*Failed: \([0-9]*\)/\1/')
[ -n "$summary" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - errors - failed)) passed, $((failed + errors)) failed"
[ "$status" -eq 0 ] && [ "$((failed + errors))" -eq 0 ]
