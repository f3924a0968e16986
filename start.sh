#!/bin/bash
# Starts the program: the SQL Server stand-in on its databases and the mail stand-in first, then syveZo under Mono
# (under Xvfb when there is no display).
set -u
cd "$(dirname "$0")"
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q >/dev/null || exit 1
dotnet build stubs/Smtp/Smtp.vbproj -nologo -v q >/dev/null || exit 1
dotnet build stubs/Programas/Programas.vbproj -nologo -v q >/dev/null || exit 1
dotnet build stubs/Web/Web.vbproj -nologo -v q >/dev/null || exit 1
dotnet build src/syveZo.vbproj -nologo -v q >/dev/null || exit 1
mkdir -p data
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 14330 --schema db --data data > data/server.log 2>&1 &
server=$!
# The mail stand-in, at the address _adm_correoelectronico names: each mail sent lands in data/mail as an .eml.
dotnet stubs/Smtp/bin/Debug/net10.0/Smtp.dll --port 2525 --out data/mail > data/smtp.log 2>&1 &
smtp=$!
# The web services stand-in (SMS gateways, Ventanilla Única), at the address SMS_URL and VU_URL name: each SMS
# and each request lands in data/web.
dotnet stubs/Web/bin/Debug/net10.0/Web.dll --port 8088 --out data/web > data/web.log 2>&1 &
web=$!
trap 'kill $server $smtp $web 2>/dev/null' EXIT
for i in $(seq 1 100); do grep -q listening data/server.log && grep -q listening data/smtp.log && grep -q listening data/web.log && break; sleep 0.2; done
export MONO_IOMAP=all
# The outside programs' stand-in: explorer.exe found on the PATH, syveZoV2.exe where the galvatorV2 row points;
# each start is noted in data/programas (explorer.txt, syveZoV2.txt).
export PATH="$PWD/stubs/Programas/bin/Debug/net10.0:$PATH" SYVEZO_PROGRAMAS_OUT="$PWD/data/programas"
if [ -n "${DISPLAY:-}" ]; then mono src/bin/Debug/net48/syveZo.exe; else xvfb-run -a mono src/bin/Debug/net48/syveZo.exe; fi
