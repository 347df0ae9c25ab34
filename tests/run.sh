#!/usr/bin/env bash
# Builds the whole suite, then runs the tests under Mono (with a virtual display for the windows).
# Ends with one line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build VELRELIA.slnx -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
out=$(mktemp)
export MONO_IOMAP=all LANG=fr_FR.UTF-8
# Mono's file dialogs open in the last folder used (~/.mono/mwf_config), else in ~/Desktop: a test's folder,
# deleted after it, must not leave the next dialog on an error box.
mkdir -p "$HOME/Desktop"
xvfb-run -a mono "$runner" tests/VELRELIA.Tests/bin/Debug/net48/VELRELIA.Tests.dll -noappdomain -parallel none -noshadow "$@" 2>&1 | tee "$out"
line=$(grep -E "Total: [0-9]+" "$out" | tail -1)
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line")
skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
if [ -z "$line" ]; then total=1; failed=0; errors=1; skipped=0; echo "the test run ended without its summary"; fi
rm -f "$out"
echo "$((total - failed - errors - skipped)) passed, $((failed + errors)) failed"
[ $((failed + errors)) -eq 0 ]
