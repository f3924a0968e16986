#!/bin/bash
# Builds the program, the stand-ins (stubs/) and the tests, then runs each test class (tests/*Tests.vb)
# in a program started anew on a fresh database, under Mono and Xvfb. Ends with "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
dotnet build src/syveZo.vbproj -nologo -v q -p:MaxErrors=0 > /tmp/syveZo-build.log 2>&1
errors=$(grep -E ": error" /tmp/syveZo-build.log | sed 's/ \[.*//' | sort -u | wc -l)
[ "$errors" -eq 0 ] || { grep -E ": error" /tmp/syveZo-build.log | sort -u | head -50; exit 1; }
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q > /tmp/syveZo-stub.log 2>&1 || { cat /tmp/syveZo-stub.log; exit 1; }
dotnet build stubs/Smtp/Smtp.vbproj -nologo -v q > /tmp/syveZo-smtp.log 2>&1 || { cat /tmp/syveZo-smtp.log; exit 1; }
dotnet build stubs/Programas/Programas.vbproj -nologo -v q > /tmp/syveZo-programas.log 2>&1 || { cat /tmp/syveZo-programas.log; exit 1; }
dotnet build stubs/Web/Web.vbproj -nologo -v q > /tmp/syveZo-web.log 2>&1 || { cat /tmp/syveZo-web.log; exit 1; }
dotnet build tests/syveZo.Tests.vbproj -nologo -v q > /tmp/syveZo-tests.log 2>&1 || { cat /tmp/syveZo-tests.log; exit 1; }
export MONO_IOMAP=all
# The outside programs' stand-in: explorer.exe found on the PATH (syveZoV2.exe is where the galvatorV2 row points).
export PATH="$PWD/stubs/Programas/bin/Debug/net10.0:$PATH"
passed=0; failed=0
# One class runs in one test process. Mono 6.8's libgdiplus now and then aborts while freeing a font
# (GdipDeleteFont, double free) and the process then hangs: a class that ends with no summary runs once more.
run_class() {
  data=$(mktemp -d)
  dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 14330 --schema db --data "$data" > "$data/server.log" 2>&1 &
  server=$!
  # The mail stand-in, at the address _adm_correoelectronico names; tests read what arrived in $SYVEZO_MAIL_OUT.
  dotnet stubs/Smtp/bin/Debug/net10.0/Smtp.dll --port 2525 --out "$data/mail" > "$data/smtp.log" 2>&1 &
  smtp=$!
  export SYVEZO_MAIL_OUT="$data/mail"
  # Each start of explorer.exe or syveZoV2.exe is noted in $SYVEZO_PROGRAMAS_OUT/explorer.txt or syveZoV2.txt.
  export SYVEZO_PROGRAMAS_OUT="$data/programas"
  # The web services stand-in (SMS gateways, Ventanilla Única) at SMS_URL and VU_URL; tests read $SYVEZO_WEB_OUT.
  dotnet stubs/Web/bin/Debug/net10.0/Web.dll --port 8088 --out "$data/web" > "$data/web.log" 2>&1 &
  web=$!
  export SYVEZO_WEB_OUT="$data/web"
  for i in $(seq 1 100); do grep -q listening "$data/server.log" && grep -q listening "$data/smtp.log" && grep -q listening "$data/web.log" && break; sleep 0.2; done
  # The console runs from the tests' output folder (the build copies it there): the program joins its
  # folders (reports\, datos\) to Application.StartupPath, the folder of the running .exe.
  (cd tests/bin/Debug/net48 && timeout -k 10 300 xvfb-run -a mono xunit.console.exe syveZo.Tests.dll -noshadow -parallel none -class "$1") > "$data/tests.log" 2>&1
  kill $server $smtp $web 2>/dev/null; wait $server $smtp $web 2>/dev/null
  log="$data/tests.log"
  line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" "$log" | tail -1)
}
# Arguments, if any, name the test files to run (tests/XTests.vb); by default all of them.
for file in ${*:-tests/*Tests.vb}; do
  class=syveZo.Tests.$(basename "$file" .vb)
  run_class "$class"
  [ -n "$line" ] || { echo "$class: no summary (see $log), once more"; run_class "$class"; }
  grep -E "\[FAIL\]" -A12 "$log"
  echo "$class: ${line:-no summary (see $log)}"
  if [ -z "$line" ]; then failed=$((failed + 1)); continue; fi
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/'); errs=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  fail=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); skip=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + total - fail - skip)); failed=$((failed + fail + errs))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
