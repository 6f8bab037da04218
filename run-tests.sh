#!/bin/bash
# Builds the program, its stand-ins and the tests, starts the SQL Server stand-in, and runs the tests
# under Mono and Xvfb. The last line reads 'N passed, N failed'.
set -uo pipefail
cd "$(dirname "$0")"
dotnet build Proizvodnja.slnx -nologo -v q -clp:NoSummary || exit 1
export SQLSERVER_PORT=${TEST_SQLSERVER_PORT:-14330} SQLSERVER_DATA=$(mktemp -d)
. ./start-sqlserver.sh
. ./start-cups.sh
# The program keeps its schema files in c:\NordazaSchemeZ; under Mono that is a folder of the current one.
mkdir -p c:/NordazaSchemeZ
trap '[ -n "${SQLSERVER_PID:-}" ] && kill $SQLSERVER_PID; rm -rf "$SQLSERVER_DATA"' EXIT
nunit=$(ls ~/.nuget/packages/nunit.consolerunner/*/tools/nunit3-console.exe | tail -1)
out=tests/Proizvodnja.Tests/bin/Debug/net48
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$nunit" "$out/Proizvodnja.Tests.dll" --inprocess --noheader \
  --result="$out/TestResult.xml" > "$out/nunit.log" 2>&1
rc=$?
grep -E '^\s*(Failed|Error|Passed|Test Count|[0-9]+\))' "$out/nunit.log" | head -80
grep -A6 -E '^[0-9]+\) ' "$out/nunit.log" | head -200
p=$(grep -oP 'Passed: \K[0-9]+' "$out/nunit.log" | head -1); f=$(grep -oP 'Failed: \K[0-9]+' "$out/nunit.log" | head -1)
echo "${p:-0} passed, ${f:-1} failed"
[ "$rc" = 0 ] && [ "${f:-1}" = 0 ] && [ "${p:-0}" != 0 ]
