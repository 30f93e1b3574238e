#!/bin/bash
# Builds the program and its tests, then runs them under Mono (inside Xvfb when there is no
# display) against the ORCA stand-in database, and prints 'N passed, N failed'.
set -u
cd "$(dirname "$0")"
bash ../stubs/orca-db.sh || exit 1
dotnet build -nologo -v q ORCANyukinIchiran.Tests.vbproj || exit 1
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
x=()
[ -n "${DISPLAY:-}" ] || x=(xvfb-run -a -s "-screen 0 1280x1024x24")
cd bin/Debug/net48
LANG=ja_JP.UTF-8 MONO_IOMAP=all "${x[@]}" mono "$runner" ORCANyukinIchiran.Tests.dll -noappdomain 2>&1 | tee /tmp/orca-nyukin-tests.log
rc=${PIPESTATUS[0]}
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' /tmp/orca-nyukin-tests.log)
if [ -z "$summary" ]; then echo "0 passed, 1 failed"; exit 1; fi
set -- $(echo "$summary" | tr -dc '0-9 ')
echo "$(($1 - $2 - $3 - $4)) passed, $(($2 + $3)) failed"
exit $rc
