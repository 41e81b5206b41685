#!/usr/bin/env bash
# Builds every part and runs every test under Mono; the last line reads "N passed, N failed".
# The tests reach the SQL Server stand-in through SQL_PORT and SQL_PWD, and open forms on Xvfb
# (display XVFB_DISPLAY). The stand-in runs the schema script, then the test databases tests/*.sql.
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all SQL_PORT=${SQL_PORT:-14333} SQL_PWD=${SQL_PWD:-Test_Pwd1}
dotnet build DataDesign.slnx -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
WORK=$(mktemp -d)
# The tests' own files go into a folder of their own: Mono's file dialogs list it, and images there
# start a thumbnail thread that can crash or stall the run.
export TMPDIR="$WORK/tmp"
mkdir "$TMPDIR"
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe "$SQL_PORT" "$WORK/data" sa "$SQL_PWD" DataDesign/src/DataDesign.sql tests/*.sql > "$WORK/server.log" 2>&1 &
SERVER=$!
Xvfb :${XVFB_DISPLAY:-97} -noreset -screen 0 1280x1024x24 > /dev/null 2>&1 &
XVFB=$!
export DISPLAY=:${XVFB_DISPLAY:-97}
for i in $(seq 50); do (echo > /dev/tcp/127.0.0.1/$SQL_PORT) 2> /dev/null && [ -S /tmp/.X11-unix/X${XVFB_DISPLAY:-97} ] && break; sleep 0.2; done
# The runner goes beside the programs, so that My.Application.Info.DirectoryPath is their folder.
BIN=tests/DataDesign.Tests/bin/Debug/net48
cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/* "$BIN"/
# A test left waiting on a window must not hold the run for ever. The tests run in the runner's own
# AppDomain: Mono can stall unloading a second one.
(cd "$BIN" && timeout 900 mono xunit.console.exe DataDesign.Tests.dll -noshadow -appdomains denied -verbose -xml "$WORK/result.xml")
kill $SERVER $XVFB 2> /dev/null
total=$(grep -o 'total="[0-9]*"' "$WORK/result.xml" | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' "$WORK/result.xml" | head -1 | tr -dc 0-9)
errors=$(grep -o 'errors="[0-9]*"' "$WORK/result.xml" | head -1 | tr -dc 0-9)
failed=$(( ${failed:-0} + ${errors:-0} ))
[ -n "$total" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$(( total - failed )) passed, $failed failed"
[ "$failed" -eq 0 ]
