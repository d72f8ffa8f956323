#!/usr/bin/env bash
# Starts the two SQL Server stand-ins on fresh data folders in .run/ (live on 127.0.0.1,14331 with
# the schema and stubs/sample-data.sql, test on 127.0.0.1,14332 with the schema), runs the program
# against them under Xvfb, and stops them when it ends.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build -nologo -v q stubs/SqlServer/SqlServer.vbproj
dotnet build -nologo -v q src/CalculatorBackendSYS.vbproj
rm -rf .run && mkdir -p .run
server=stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll
dotnet $server 14331 .run/live src/Schema stubs/sample-data.sql > .run/live.log 2>&1 & live=$!
dotnet $server 14332 .run/test src/Schema > .run/test.log 2>&1 & test=$!
trap 'kill $live $test 2>/dev/null || true' EXIT
for log in .run/live.log .run/test.log; do
    for _ in $(seq 150); do grep -q listening $log && break; sleep 0.2; done
done
xvfb-run -a mono src/bin/Debug/net48/CalculatorBackendSYS.exe
echo "done: the results are in .run/live and .run/test"
