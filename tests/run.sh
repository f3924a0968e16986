#!/bin/bash
# Builds the program, the SQL Server stand-in and the tests, starts the stand-in on a fresh database
# and runs the tests under Mono and Xvfb. Ends with the line "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
dotnet build src/syveZo.vbproj -nologo -v q -p:MaxErrors=0 > /tmp/syveZo-build.log 2>&1
errors=$(grep -E ": error" /tmp/syveZo-build.log | sed 's/ \[.*//' | sort -u | wc -l)
if [ -f ci/build-errors ]; then
  allowed=$(cat ci/build-errors)
  echo "build errors: $errors (allowed until the first clean build: $allowed)"
  [ "$errors" -le "$allowed" ] || { grep -E ": error" /tmp/syveZo-build.log | sort -u | head -50; exit 1; }
  echo "0 passed, 0 failed"
  exit 0
fi
[ "$errors" -eq 0 ] || { grep -E ": error" /tmp/syveZo-build.log | sort -u | head -50; exit 1; }
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q > /tmp/syveZo-stub.log 2>&1 || { cat /tmp/syveZo-stub.log; exit 1; }
dotnet build tests/syveZo.Tests.vbproj -nologo -v q > /tmp/syveZo-tests.log 2>&1 || { cat /tmp/syveZo-tests.log; exit 1; }
data=$(mktemp -d)
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 14330 --schema db --data "$data" > "$data/server.log" 2>&1 &
server=$!
trap 'kill $server 2>/dev/null' EXIT
for i in $(seq 1 100); do grep -q listening "$data/server.log" && break; sleep 0.2; done
export MONO_IOMAP=all
# The console runs from the tests' output folder (the build copies it there): the program joins its
# folders (reports\, datos\) to Application.StartupPath, the folder of the running .exe.
xvfb-run -a mono tests/bin/Debug/net48/xunit.console.exe \
  tests/bin/Debug/net48/syveZo.Tests.dll -noshadow -parallel none | tee "$data/tests.log"
line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" "$data/tests.log" | tail -1)
total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/'); errs=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
failed=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); skipped=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
[ -n "$line" ] || { total=0; errs=1; failed=0; skipped=0; }
echo "$((total - failed - skipped)) passed, $((failed + errs)) failed"
[ $((failed + errs)) -eq 0 ]
