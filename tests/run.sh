#!/usr/bin/env bash
# The test command: builds every part, starts the stand-in database server (stubs/mariadb.sh),
# runs the xunit tests under Mono and Xvfb, stops the server, and prints "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build GDMaster.slnx -nologo -v q -clp:ErrorsOnly || exit 1
started=""
if [ -f stubs/mariadb.sh ]; then bash stubs/mariadb.sh start || exit 1; started=1; fi
export MONO_IOMAP=all
# The tests' configuration points at the server the script started (MARIADB_PORT when set).
sed -i "s|key=\"Server\" value=\"[^\"]*\"|key=\"Server\" value=\"127.0.0.1${MARIADB_PORT:+,$MARIADB_PORT}\"|" bin/Tests.dll.config
out=$(mktemp)
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/Tests.vbproj --no-build -nologo "$@" 2>&1 | tee "$out"
rc=${PIPESTATUS[0]}
[ -n "$started" ] && bash stubs/mariadb.sh stop
line=$(grep -E "(Passed|Failed)! +- Failed: +[0-9]+, Passed: +[0-9]+" "$out" | tail -1)
failed=$(echo "$line" | sed -E 's/.*Failed: +([0-9]+),.*/\1/')
passed=$(echo "$line" | sed -E 's/.*Passed: +([0-9]+),.*/\1/')
echo "${passed:-0} passed, ${failed:-0} failed"
rm -f "$out"
exit $rc
