#!/bin/sh
# Builds everything and runs all tests: starts the SQL Server stand-in (stubs/SqlServer) and the
# local mail servers (tools/mailsrv.sh), runs `dotnet test` under Mono and Xvfb, prints
# "N passed, N failed", stops the servers. Usage: tools/run-tests.sh
set -u
cd "$(dirname "$0")/.."
ROOT=$(pwd)
WORK=${DORRINOR_TEST_WORK:-/tmp/dorrinor-test}
SQL_PORT=14330
rm -rf "$WORK" TestResults; mkdir -p "$WORK"; chmod 755 "$WORK"
export MONO_IOMAP=all
export XDG_CONFIG_HOME="$WORK/config"   # keeps the test certificates out of the user's own Mono store
export XDG_DATA_HOME="$WORK/data"       # and the tests' saved settings (user.config) out of the user's own

dotnet build -c Release -o "$WORK/sqlserver" stubs/SqlServer/SqlServer.csproj >"$WORK/sqlserver-build.log" 2>&1 \
  || { cat "$WORK/sqlserver-build.log"; exit 1; }
dotnet "$WORK/sqlserver/SqlServer.dll" $SQL_PORT "$WORK/DORRINOR.db" sa 'Dorrinor#Test1' \
  "$ROOT/001_DORRINOR/src/DORRINOR.sql" >"$WORK/sqlserver.log" 2>&1 &
SQL_PID=$!
sh tools/mailsrv.sh start "$WORK/mail" || { kill $SQL_PID; exit 1; }

xvfb-run -a dotnet test DORRINOR.sln --logger trx --results-directory TestResults
STATUS=$?

sh tools/mailsrv.sh stop "$WORK/mail"
kill $SQL_PID 2>/dev/null
python3 - <<'PY'
import glob, xml.etree.ElementTree as ET
p = f = 0
for t in glob.glob("TestResults/**/*.trx", recursive=True):
    c = ET.parse(t).getroot().find(".//{*}Counters")
    p += int(c.get("passed")); f += int(c.get("failed"))
print(f"{p} passed, {f} failed")
PY
exit $STATUS
