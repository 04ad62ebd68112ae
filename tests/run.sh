#!/usr/bin/env bash
# Builds RAM Monitor with its tests and runs them under mono on the display in $DISPLAY. The tests get a
# registry of their own (a fresh HOME) and a /proc/meminfo of their own: a file that each test writes,
# bound over /proc/meminfo in a private mount namespace (this needs root).
set -eo pipefail
cd "$(dirname "$0")"
dotnet build -nologo -v q
export HOME=$(mktemp -d)
touch "$HOME/meminfo"
cd bin/Debug/net48
unshare -m sh -c 'mount --bind "$HOME/meminfo" /proc/meminfo && exec mono xunit.console.exe RAMMonitor.Tests.dll -noappdomain' | tee "$HOME/out" || status=$?
# The closing line in the plain form: N passed, N failed.
read -r total errors failed skipped < <(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$HOME/out" | tr -dc '0-9 \n')
echo "tests: $((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
exit "${status:-0}"
