#!/bin/bash
# Starts the site with start.sh, builds the tests and runs them under Mono; ends non-zero when one fails.
cd "$(dirname "$0")"
./start.sh || exit 1
dotnet build tests/Tests.vbproj && mono "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/Tests.dll
status=$?
./start.sh stop
exit $status
