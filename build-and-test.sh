#!/usr/bin/env bash
# Builds the solution, then runs every xunit test assembly under Mono and prints "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build AddIns.slnx || exit 1
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
passed=0 failed=0 status=0
for dll in */tests/bin/Debug/net48/*.Tests.dll; do
  mono "$runner" "$dll" -noshadow -xml "$dll.xml" || status=1
  summary=$(grep -m1 -o 'total="[0-9]*" passed="[0-9]*" failed="[0-9]*"' "$dll.xml") || { status=1; continue; }
  set -- $(echo "$summary" | tr -dc '0-9 ')
  passed=$((passed + $2)) failed=$((failed + $3))
done
echo "$passed passed, $failed failed"
exit $status
